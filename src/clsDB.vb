' Provides data access for the B1SimDB.mdb Access file in the B_db folder beside the executable.
' FileExists checks that file, and OpenDB returns an open Jet OLE DB connection or Nothing.
' GetDataFromSql and UpdateData run statements on a connection the caller owns, optionally inside
' the caller's transaction. Errors are not thrown: they are written to DBLog.log through clsLog
' and become Nothing or False, so callers must check each result. The caller passes the connection
' to CloseDB when finished.
Imports System.Data.OleDb

Public Class clsDB

    ''' <summary>
    ''' FileExists and OpenDB build the same path from this name, so both refer to one file.
    ''' </summary>
    Private Const DB_NAME As String = "B1SimDB.mdb"

    ''' <summary>
    ''' DBファイル存在確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function FileExists() As Boolean

        Dim strFileSpec As String   'チェックするファイルスペック名

        'フォームのパスにデータベースファイル名を結合し完全なファイル名を生成の後代入
        strFileSpec = System.Windows.Forms.Application.StartupPath & "\B_db\" & DB_NAME
        'ファイルの存在を確認し、"存在する"の場合Ｔｒｕｅを返す

        If Not System.IO.File.Exists(strFileSpec) Then
            '見つかりません。
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' データベース接続
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function OpenDB() As OleDbConnection
        Dim cn As New OleDbConnection

        Dim strUser As String = "Admin"
        Dim strPass As String = "<DB_PASSWORD>"

        Dim strDB As String = System.Windows.Forms.Application.StartupPath & "\B_db\" & DB_NAME

        Try
            ' The Jet 4.0 provider opens .mdb files and is available only to 32-bit processes. The
            ' database password goes in the Jet-specific Database Password property.
            Dim strCn As String = "Provider=Microsoft.Jet.OLEDB.4.0;"
            strCn = strCn & "Data Source=" & strDB & ";"
            strCn = strCn & "Jet OLEDB:Database Password=" & strPass
            ' 接続文字列をセット
            cn.ConnectionString = strCn
            ' DBオープン
            cn.Open()
            Return cn
        Catch ex As Exception
            '認証エラー処理
            Dim log As clsLog = Nothing
            Try
                ' Errors raised while logging are swallowed so they cannot replace the connection
                ' error; the caller only sees Nothing.
                log = New clsLog("DBLog.log", False)
                log.WriteLog("【OpenDB】" + ex.Message)
            Catch exLog As Exception
            Finally
                If log IsNot Nothing Then
                    log.Dispose()
                    log = Nothing
                End If
            End Try
            ' The failed connection is disposed here, so a Nothing result leaves nothing for the
            ' caller to close.
            cn.Dispose()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' データベース切断
    ''' </summary>
    ''' <param name="Cn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CloseDB(ByVal Cn As OleDbConnection) As Boolean
        'Closeします
        Cn.Close()
        'ガベージコレクション対象にする

        Cn.Dispose()

        ' Always returns True. A Nothing connection would throw before this point, which is why
        ' callers check for Nothing first.
        Return True
    End Function

    ''' <summary>
    ''' SQL（select）実行
    ''' </summary>
    ''' <param name="Cn"></param>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDataFromSql(ByVal Cn As OleDbConnection, _
                                          ByVal strSql As String, _
                                          Optional ByVal Trans As OleDbTransaction = Nothing) As DataTable

        Dim dt As New DataTable
        Try

            ' The transaction must be passed whenever the connection has one open, because OleDb
            ' rejects commands on such a connection without it.
            Using cmd As New OleDbCommand(strSql, Cn, Trans)
                Using da As New OleDbDataAdapter(cmd)
                    ' Because Cn is already open, Fill leaves it open for later calls.
                    da.Fill(dt)
                End Using
            End Using
            Return dt

        Catch ex As Exception
            Dim log As clsLog = Nothing
            Try
                log = New clsLog("DBLog.log", False)
                log.WriteLog("【GetDataFromSql】" + ex.Message)
            Catch exLog As Exception
            Finally
                If log IsNot Nothing Then
                    log.Dispose()
                    log = Nothing
                End If
            End Try
            ' On failure the partly filled table is discarded and Nothing is returned, so callers
            ' can tell a failure from an empty result.
            dt.Dispose()
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' SQL(insert/update/delete)実行
    ''' </summary>
    ''' <param name="Cn"></param>
    ''' <param name="strSql"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function UpdateData(ByVal Cn As OleDbConnection, _
                                      ByVal strSql As String, _
                                      Optional ByVal Trans As OleDbTransaction = Nothing, _
                                      Optional ByVal AllDel As Boolean = False) As Boolean
        Try

            Using cmd As New OleDbCommand(strSql, Cn, Trans)
                Dim rowCnt As Integer = cmd.ExecuteNonQuery()
                '全件削除の場合は削除行が必ず0になるのでそのパターン
                If AllDel = True Then
                    Return True
                End If
                ' Otherwise zero affected rows counts as failure, so an UPDATE or DELETE that
                ' matches nothing returns False just as an error does.
                If 0 < rowCnt Then
                    Return True
                Else
                    Return False
                End If
            End Using

        Catch ex As Exception
            Dim log As clsLog = Nothing
            Try
                log = New clsLog("DBLog.log", False)
                ' The SQL text is appended to the log line to show which statement failed.
                log.WriteLog("【UpdateData】" + ex.Message + "[" + strSql + "]")
            Catch exLog As Exception
            Finally
                If log IsNot Nothing Then
                    log.Dispose()
                    log = Nothing
                End If
            End Try

            Return False
        End Try
    End Function

End Class
