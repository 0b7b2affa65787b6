' Seeds the PC registration tables, each inside its own transaction on a connection opened through
' clsDB. MAC_Address_ADD fills MainPC with this machine's adapter MAC addresses, but only when
' that table is empty. InitSUB pads SubPC with blank, inactive rows until the row count reaches
' the Restriction value in SystemInfo. Both return False when no connection can be opened or when
' an insert or exception leads to a rollback. Both always dispose the transaction and close the
' connection in their outer Finally block.
Imports System.Data.OleDb

Public Class clsCommon

    ''' <summary>
    ''' [MainPC] MACAddress追加
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MAC_Address_ADD() As Boolean

        Dim cn As OleDbConnection = Nothing
        Dim rt As Boolean
        Dim trans As OleDbTransaction = Nothing

        cn = clsDB.OpenDB
        If cn Is Nothing Then Return False
        trans = cn.BeginTransaction
        Try
            Dim dtMainPC As DataTable = Nothing

            dtMainPC = clsDB.GetDataFromSql(cn, "SELECT * FROM MainPC", trans)

            Try
                ' A Nothing table from a failed read, or a MainPC table that already has rows,
                ' goes to the rollback branch. That branch still ends in True, so existing
                ' addresses are never replaced.
                If dtMainPC IsNot Nothing AndAlso _
                    dtMainPC.Rows.Count <= 0 Then

                    '以下を追加する処理を行う
                    Dim adpNetworks As System.Net.NetworkInformation.NetworkInterface() _
                                                                = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    For Each adp As System.Net.NetworkInformation.NetworkInterface In adpNetworks

                        Dim pa As System.Net.NetworkInformation.PhysicalAddress = adp.GetPhysicalAddress
                        ' PhysicalAddress.ToString gives hex digits without separators, so a
                        ' 6-byte MAC is 12 characters; adapters whose address is empty or of
                        ' another length are skipped.
                        If pa.ToString <> "" AndAlso pa.ToString.Length = 12 Then
                            ' UpdateData returns False when the insert fails or affects no row;
                            ' the rollback then undoes every address already inserted in this
                            ' loop.
                            If clsDB.UpdateData(cn, "INSERT INTO MainPC (MAC_Address) VALUES ('" + pa.ToString + "')", trans, False) = False Then
                                trans.Rollback()
                                Return False
                            End If
                        End If
                    Next adp
                    trans.Commit()
                Else
                    trans.Rollback()
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If dtMainPC IsNot Nothing Then
                    dtMainPC.Dispose()
                End If
            End Try
            ' Reached after a commit or after the no-op rollback, so True means either addresses
            ' were added or MainPC was left as it was.
            rt = True
        Catch ex As Exception
            trans.Rollback()
            rt = False
        Finally
            trans.Dispose()
            clsDB.CloseDB(cn)
        End Try
        Return rt
    End Function
    ''' <summary>
    ''' [SubPC]台数制限分の追加処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>[MainPC]登録し直しのため、常に行う</remarks>
    Public Shared Function InitSUB() As Boolean
        Dim cn As OleDbConnection = Nothing
        Dim rt As Boolean
        Dim trans As OleDbTransaction = Nothing
        Dim nRestriction As Integer

        cn = clsDB.OpenDB
        If cn Is Nothing Then Return False
        trans = cn.BeginTransaction
        Try
            Dim dtRestVal As DataTable = Nothing

            dtRestVal = clsDB.GetDataFromSql(cn, "SELECT * FROM SystemInfo", trans)

            Try
                ' When SystemInfo has no rows or cannot be read, nothing is added and the method
                ' still returns True after the rollback.
                If dtRestVal IsNot Nothing AndAlso _
                    dtRestVal.Rows.Count > 0 Then

                    '台数制限数を取得
                    ' Only the first SystemInfo row is read. A non-numeric Restriction makes CInt
                    ' throw, which ends in a rollback and False.
                    nRestriction = CInt(dtRestVal.Rows(0)("Restriction").ToString)
                    dtRestVal.Dispose()

                    ' The same variable holds the count query's result, so the Finally block
                    ' disposes whichever table is current.
                    dtRestVal = clsDB.GetDataFromSql(cn, "SELECT COUNT(*) AS CNT FROM SubPC", trans)

                    '[subPC]追加処理(台数制限分を追加)
                    If dtRestVal IsNot Nothing AndAlso _
                        dtRestVal.Rows.Count > 0 AndAlso _
                        CInt(dtRestVal.Rows(0)("cnt").ToString) < nRestriction Then

                        ' New IDs continue from the row count alone. With 3 SubPC rows and a
                        ' Restriction of 5, rows 4 and 5 are inserted.
                        For iId As Integer = CInt(dtRestVal.Rows(0)("cnt").ToString) + 1 To nRestriction
                            If clsDB.UpdateData(cn, "INSERT INTO SubPC (ID, Name, MAC_Address, Active) VALUES (" + iId.ToString + ", '', '', False)", trans, False) = False Then
                                trans.Rollback()
                                Return False
                            End If
                        Next iId
                    End If

                    ' Commit also runs when the count already meets or exceeds the limit; in that
                    ' case nothing was written.
                    trans.Commit()
                Else
                    trans.Rollback()
                End If
            Catch ex As Exception
                Throw ex
            Finally
                If dtRestVal IsNot Nothing Then
                    dtRestVal.Dispose()
                End If
            End Try
            rt = True
        Catch ex As Exception
            trans.Rollback()
            rt = False
        Finally
            trans.Dispose()
            clsDB.CloseDB(cn)
        End Try
        Return rt
    End Function

End Class
