Option Explicit On
Imports System.IO  ' for File   
Imports System.Text
''' <summary>
''' Keeps the whole log file in LogText. WriteLog rewrites the file newest-first from that copy, and
''' WriteResult appends to its end. Every file call opens and closes its own stream on a name under
''' Application.StartupPath, in shift_jis.
''' </summary>
Public Class clsLog
    Implements IDisposable

    Private LogFile As String   '　ログファイル
    ''' <summary>
    ''' WriteLog builds the next file from this copy, so text put into the file by anything else is
    ''' lost on the next WriteLog.
    ''' </summary>
    Public LogText As String = ""   '　ログベース（読めないときは空のまま）



    ''' <summary>
    ''' Any exception is swallowed and LogText stays empty, so the next WriteLog starts the file
    ''' afresh. With Delete set, an existing file is emptied before it is read.
    ''' </summary>
    Public Sub New(ByVal FileName As String, Optional ByVal Delete As Boolean = False)

        Try

            LogFile = FileName

            If LogFileExists() = False Then
                '　ログファイルなし
                LogFileCreate()
            Else
                If Delete Then
                    LogFileDelete()
                    LogFileCreate()
                End If
            End If
            LogFileRead()
        Catch ex As Exception
        End Try

    End Sub


    '　ログ書きこみ

    Public Sub WriteLog(ByVal strLog As String)

        ' Entries end in CRLF, so the split also counts a trailing empty piece as a line.
        Dim strBuff() As String = LogText.Split(New String() {vbCrLf}, StringSplitOptions.None)
        Dim strNewLog As String

        '　ログ行数判定
        If strBuff.Length >= 1000 Then
            strNewLog = strLog & vbCrLf
            For i = 0 To 998
                strNewLog = strNewLog + strBuff(i) + vbCrLf
            Next
        Else
            strNewLog = strLog & vbCrLf & LogText
        End If

        ' The new entry is first in the string, so the single timestamp in front belongs to it
        ' alone.
        strNewLog = Now & " " & strNewLog

        ' Overwrites the file rather than appending, because the new entry must go at the top.
        LogFileWrite(strNewLog)

        LogText = strNewLog


    End Sub

    ' ログファイル存在確認

    Private Function LogFileExists() As Boolean
        Return File.Exists(Application.StartupPath & "\" & LogFile)

    End Function

    ' ログ作成

    Private Function LogFileCreate() As Boolean

        ' False only when File.Create throws; the constructor ignores the result.
        LogFileCreate = True

        Dim LogFileObj As FileStream

        Try
            LogFileObj = File.Create(Application.StartupPath & "\" & LogFile)

            If Not LogFileObj Is Nothing Then

                LogFileObj.Close()

                LogFileObj.Dispose()

            End If

        Catch ex As Exception
            LogFileCreate = False
        End Try

    End Function

    ' ログ読み込み

    Private Function LogFileRead() As Boolean

        Try
            Dim MyFile As New StreamReader(Application.StartupPath & "\" & LogFile, Encoding.GetEncoding("shift_jis"))
            Try
                LogText = MyFile.ReadToEnd()
            Catch ex As Exception
                Return False
            Finally
                If Not MyFile Is Nothing Then
                    MyFile.Close()
                    MyFile.Dispose()
                End If
            End Try
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ' ログ他書き込み

    Private Function LogFileWrite(ByVal strWrite As String) As Boolean

        Dim blnRtn As Boolean = True
        Try
            Dim MyFile As New StreamWriter(Application.StartupPath & "\" & LogFile, False, Encoding.GetEncoding("shift_jis"))

            Try
                MyFile.Write(strWrite)
            Catch ex As Exception
                blnRtn = False
            Finally
                If Not MyFile Is Nothing Then
                    '　強制クロース
                    MyFile.Close()
                    MyFile.Dispose()
                End If
            End Try

        Catch ex As Exception
            blnRtn = False
        End Try

        Return blnRtn
    End Function


    '　インストールなど確定した結果をログに残す

    Public Function WriteResult(ByVal strWrite As String, Optional ByVal ClockingOn As Boolean = True) As Boolean
        Dim blnRtn As Boolean = True
        Try
            ' Append mode puts results at the file's end, unlike WriteLog's newest-first order.
            ' Once WriteLog's cap applies, these end lines are the first to be trimmed.
            Dim MyFile As New StreamWriter(Application.StartupPath & "\" & LogFile, True, Encoding.GetEncoding("shift_jis"))

            Try
                If ClockingOn Then strWrite = Now & " " & strWrite
                MyFile.Write(strWrite & vbCrLf)
                '　次の WriteLog が結果を消さないよう、ログベースにも足す
                LogText = LogText & strWrite & vbCrLf
            Catch ex As Exception
                blnRtn = False
            Finally
                If Not MyFile Is Nothing Then
                    '　強制クロース
                    MyFile.Close()
                    MyFile.Dispose()
                End If
            End Try

        Catch ex As Exception
            blnRtn = False
        End Try

        Return blnRtn

    End Function

    '　ログファイル削除

    Private Sub LogFileDelete()

        Try

            File.Delete(Application.StartupPath & "\" & LogFile)

        Catch ex As Exception
            ' A failed delete only shows a message. The constructor still calls LogFileCreate
            ' afterwards, and File.Create truncates the file if it can open it.
            MessageBox.Show("ログ", "ログ", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No stream stays open between calls, so disposing only sets this flag.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable サポート "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
