' Runs at application startup and either lets it continue or first shows the fPassWord dialog. It
' ends the program when the database file is missing, then reads every mstPass row through clsDB.
' Each row's SerialNo, passed through cUnLockKey.MakeUnLockKey, is compared with the Release value
' stored under a registry key in HKLM. The dialog is shown modally when the table is empty, when
' the registry key is absent, or when no row produces a match.
Imports System.Data.OleDb

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' End stops the process at once, so no connection is opened when the file is absent.
            If Not clsDB.FileExists() Then
                MsgBox("データベースファイルが見つかりませんでした。", MsgBoxStyle.Critical, "DBファイル未検出")
                End
            End If

            Dim cn As OleDbConnection
            Dim dtPass As New DataTable
            Dim regKey As Microsoft.Win32.RegistryKey
            Dim strRelease As String
            Dim strUnLockKey As String = ""

            cn = clsDB.OpenDB
            Dim strSql As String
            Try
                If cn Is Nothing Then
                    ' When OpenDB fails, the handler returns here; the Finally block still runs
                    ' but skips CloseDB because cn is Nothing.
                    Return
                End If
                strSql = "SELECT * FROM mstPass"
                dtPass = clsDB.GetDataFromSql(cn, strSql, Nothing)
            Catch ex As Exception
                If dtPass IsNot Nothing Then
                    dtPass.Dispose()
                    dtPass = Nothing
                End If
            Finally
                ' The rows are already copied into dtPass, so the connection can close before the
                ' table is examined.
                If cn IsNot Nothing Then
                    clsDB.CloseDB(cn)
                End If
            End Try

            If dtPass.Rows.Count <> 0 Then
                ' The key is opened read-only (False); a missing key yields Nothing and falls to
                ' the Else branch.
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\AllaDex\dreamSimple\B", False)
                If regKey IsNot Nothing Then
                    ' A missing Release value reads as an empty string, so the comparison below
                    ' still runs.
                    strRelease = CStr(regKey.GetValue("Release", ""))
                    ' The loop stops at the first matching row; the dialog opens only when the
                    ' last row is reached without a match. For example, with three rows it opens
                    ' at i = 2 after rows 0 to 2 all differ.
                    For i As Integer = 0 To dtPass.Rows.Count - 1
                        strUnLockKey = dtPass.Rows(i)("SerialNo").ToString
                        strUnLockKey = cUnLockKey.MakeUnLockKey(strUnLockKey)
                        If strUnLockKey = strRelease Then
                            Exit For
                        End If
                        If i = dtPass.Rows.Count - 1 Then
                            Using frm As New fPassWord
                                frm.ShowDialog()
                            End Using
                        End If
                    Next
                Else
                    Using frm As New fPassWord
                        frm.ShowDialog()
                    End Using
                End If
            Else
                Using frm As New fPassWord
                    frm.ShowDialog()
                End Using
            End If
        End Sub

    End Class

End Namespace
