' Shows the unlock dialog, which issues a serial number derived from the machine and checks the
' unlock key typed against it. On load, Form_Disp calls DataBaseToUnlockKey, which reuses a serial
' stored in mstPass within the last seven days or builds a new one from a drive's volume serial
' and stores it with its unlock key. The result of InternetGetConnectedState picks email or
' telephone instructions. On OK, the typed key is compared with a key recomputed from the
' displayed serial. A match writes the key to the registry, empties MainPC and closes the form
' while the program keeps running; any other way of closing ends the whole application.
Imports System.Management

Imports Microsoft.Win32.Registry

Public Class fPassWord
    ''' <summary>
    ''' Prefix put in front of the serial for display only; GetUnlockKey strips it again before the
    ''' key is computed.
    ''' </summary>
    Private Const SYMBOL = "SIM-B-"
    ''' <summary>
    ''' Set only after a correct key, so that FormClosing lets the form close without ending the
    ''' program.
    ''' </summary>
    Private m_NonEnd As Boolean = False


    ''' <summary>
    ''' Only the Boolean result is used, to choose email or telephone instructions; the flags
    ''' written to lpdwFlags are ignored.
    ''' </summary>
    Declare Function InternetGetConnectedState Lib "wininet.dll" ( _
   ByRef lpdwFlags As System.Int32, _
   ByVal dwReserved As System.Int32) As Boolean

    '閉じる時の処理
    Private Sub fPassWord_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing by any route other than a successful OK ends the application, so the program
        ' cannot go on without a valid key.
        If m_NonEnd = False Then
            End
        End If
    End Sub

    'フォームを表示する時の処理
    Private Sub fPassWord_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form_Disp()
    End Sub

    '画面へ表示
    Private Sub Form_Disp()
        'データを読み込む
        DataBaseToUnlockKey()

        Dim flag As Int32
        If InternetGetConnectedState(flag, 0) Then
            '接続している
            lblTitle.Text = "上記シリアル番号を下記メールアドレス宛てに送信して下さい。" & _
            vbCrLf & "送信は下記メールアドレスをクリックして下さい。"
            PictureBox1.Image = ImageList1.Images.Item("mail")
            lblEmail.Visible = True
            lblTel.Visible = False
        Else
            '接続していない
            lblTitle.Text = "上記シリアル番号を控えて頂き、下記番号までお電話下さい。" & _
            vbCrLf & "解除キーをお伝えいたします。"
            PictureBox1.Image = ImageList1.Images.Item("tel")
            lblEmail.Visible = False
            lblTel.Visible = True
        End If

        txtUnLockKey.Focus()

    End Sub

    '解除キー用文字列
    Private Function GetUnlockKey() As String
        Dim SerialKey As String

        ' For example, "SIM-B-ABC123" becomes "ABC123", which is the form that was passed to
        ' MakeUnLockKey when the record was stored.
        SerialKey = Replace(txtSerialKey.Text, SYMBOL, "")
        GetUnlockKey = cUnLockKey.MakeUnLockKey(SerialKey)
    End Function

    'データベースから解除キーを引く
    Private Sub DataBaseToUnlockKey()
        Dim Connect As System.Data.OleDb.OleDbConnection
        Dim dr As System.Data.OleDb.OleDbDataReader = Nothing
        Dim mSql As String
        Dim mSerialNo As String
        Dim mRemoveKey As String

        Connect = clsDB.OpenDB()
        If Connect Is Nothing Then Exit Sub

        mSql = "SELECT * FROM mstPass WHERE PublishDay>=?"

        Try
            Using cmd As New System.Data.OleDb.OleDbCommand(mSql, Connect)
                ' The cutoff is seven days before now, formatted as "yyyy/MM/dd" to match how
                ' PublishDay is written below, so a serial issued within the last week is reused
                ' rather than replaced.
                cmd.Parameters.AddWithValue("@PublishDay", Format(DateAdd(DateInterval.Day, -7, Now), "yyyy/MM/dd"))
                dr = cmd.ExecuteReader()
            End Using

            ' No recent record, so a new serial is made, stored and shown.
            If dr.Read() = False Then
                mSerialNo = VolumeSerialNumber()
                ' The two-digit day and month wrap the volume serial, so for day 09 and month 11
                ' with volume serial "1234ABCD" the value becomes "091234ABCD11" before
                ' MakeLockKey.
                mSerialNo = Format(Now, "dd") & mSerialNo & Format(Now, "MM")

                mSerialNo = cUnLockKey.MakeLockKey(mSerialNo)
                mRemoveKey = cUnLockKey.MakeUnLockKey(mSerialNo)

                ' Shown with the prefix, while the bare serial is what is stored in mstPass.
                txtSerialKey.Text = SYMBOL & mSerialNo

                mSql = "INSERT INTO mstPass(SerialNo,RemoveKey,PublishDay) VALUES(?,?,?)"

                Using cmd As New System.Data.OleDb.OleDbCommand(mSql, Connect)
                    cmd.Parameters.AddWithValue("@SerialNo", If(mSerialNo, ""))
                    cmd.Parameters.AddWithValue("@RemoveKey", If(mRemoveKey, ""))
                    cmd.Parameters.AddWithValue("@PublishDay", Format(Now, "yyyy/MM/dd"))
                    cmd.ExecuteNonQuery()
                End Using

                ' The displayed deadline is seven days after today, the same window the query
                ' above uses to reuse a record.
                lblDate.Text = Format(DateAdd(DateInterval.Day, 7, Now), "yyyy年MM月dd") & " まで"

            Else
                ' For a reused record, the deadline is counted from its stored PublishDay, not
                ' from today.
                lblDate.Text = Format(DateAdd(DateInterval.Day, 7, CDate(dr.Item("PublishDay").ToString)), "yyyy年MM月dd") & " まで"
                txtSerialKey.Text = SYMBOL & dr.Item("SerialNo").ToString
            End If

        Catch ex As Exception
        Finally
            ' The reader and the connection are released whether or not the query or insert threw,
            ' and any exception is swallowed by the empty Catch.
            If dr IsNot Nothing Then dr.Close()
            clsDB.CloseDB(Connect)
        End Try
    End Sub

    'MainPCのレコードを削除
    Private Sub DeleteMainPC()
        Dim Connect As System.Data.OleDb.OleDbConnection

        Connect = clsDB.OpenDB()
        If Connect Is Nothing Then Exit Sub

        Try
            ' Removes every row of MainPC; it is called only after a correct key has been saved.
            clsDB.UpdateData(Connect, "DELETE FROM MainPC", Nothing, False)
        Catch ex As Exception
        Finally
            clsDB.CloseDB(Connect)
        End Try

    End Sub

    '----------------------------------------------------------
    'ドライブのシリアル番号を取得する関数
    '----------------------------------------------------------
    Private Function VolumeSerialNumber() As String
        ' Errors from drives that are absent or not ready are skipped, so the loop moves on to the
        ' next letter.
        On Error Resume Next

        Dim driveNum As Int32
        Dim drive As String
        Dim bfVantage As String
        Dim objDisk As ManagementObject
        Dim objDiskProps As PropertyDataCollection.PropertyDataEnumerator
        Dim objDiskProp As PropertyData

        bfVantage = ""
        drive = ""
        driveNum = 0

        Do
            bfVantage = ""
            drive = GetDrive(driveNum)
            ' Queries WMI for the logical disk with this drive letter, trying C: first and going
            ' through to Z:.
            objDisk = New ManagementObject("Win32_LogicalDisk.DeviceID=""" + drive + """")
            objDiskProps = objDisk.Properties.GetEnumerator()

            While objDiskProps.MoveNext()
                objDiskProp = objDiskProps.Current()
                If objDiskProp.Name = "VolumeSerialNumber" Then
                    bfVantage = objDiskProp.Value.ToString()
                    objDisk.Dispose()
                    VolumeSerialNumber = bfVantage
                    Exit Function
                End If
            End While
            objDisk.Dispose()
            If bfVantage <> "" Then Exit Do
            driveNum = driveNum + 1
        Loop While driveNum <= 23

        Err.Clear()

        ' Reached only when no drive from C: to Z: gave a VolumeSerialNumber, in which case the
        ' result is an empty string.
        VolumeSerialNumber = bfVantage

    End Function

    '---------------------------------------------------------------------------
    'ドライバ名称取得関数
    '---------------------------------------------------------------------------
    Private Function GetDrive(ByVal idx As Integer) As String
        Dim drive As String

        drive = ""

        ' Maps 0 to C: through 23 to Z:; any other index gives an empty string.
        Select Case idx
            Case 0
                drive = "C:"
            Case 1
                drive = "D:"
            Case 2
                drive = "E:"
            Case 3
                drive = "F:"
            Case 4
                drive = "G:"
            Case 5
                drive = "H:"
            Case 6
                drive = "I:"
            Case 7
                drive = "J:"
            Case 8
                drive = "K:"
            Case 9
                drive = "L:"
            Case 10
                drive = "M:"
            Case 11
                drive = "N:"
            Case 12
                drive = "O:"
            Case 13
                drive = "P:"
            Case 14
                drive = "Q:"
            Case 15
                drive = "R:"
            Case 16
                drive = "S:"
            Case 17
                drive = "T:"
            Case 18
                drive = "U:"
            Case 19
                drive = "V:"
            Case 20
                drive = "W:"
            Case 21
                drive = "X:"
            Case 22
                drive = "Y:"
            Case 23
                drive = "Z:"
        End Select

        GetDrive = drive
    End Function

    'ＯＫボタンを押した時の処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim UnlockKey As String

        UnlockKey = GetUnlockKey()
        ' The expected key is recomputed from the serial shown in the form, so it is never read
        ' back from the database.
        If UnlockKey = txtUnLockKey.Text Then
            MessageBox.Show("解除キーを確認しました。", "解除キーOK", MessageBoxButtons.OK, MessageBoxIcon.Information)
            m_NonEnd = True
            Dim regkey As Microsoft.Win32.RegistryKey
            ' Registry登録
            regkey = LocalMachine.CreateSubKey("SOFTWARE\AllaDex\dreamSimple\B")
            regkey.SetValue("Release", txtUnLockKey.Text)

            '登録したら消す
            DeleteMainPC()
            Me.Close()
        Else
            MessageBox.Show("解除キーが違います。", "解除キー不正", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    'キャンセルボタンを押した時の処理
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        End
    End Sub

    '解除キーウィンドウへの入力
    Private Sub txtUnLockKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnLockKey.TextChanged
        Dim Pointer As Int32

        ' Assigning Text moves the caret to the start, so its position is saved here and restored
        ' after the text is converted to upper case.
        Pointer = txtUnLockKey.SelectionStart

        txtUnLockKey.Text = StrConv(txtUnLockKey.Text, vbUpperCase)

        txtUnLockKey.SelectionStart = Pointer

    End Sub

    'Email送信
    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked
        'メーラーを起動
        System.Diagnostics.Process.Start("mailto:" & lblEmail.Text & _
            "?subject=解除キー発行依頼【＠dream-Light】" & _
            "&body=%0A%0Dシリアル番号：" & txtSerialKey.Text & _
            "%0A%0D【会社名】%0A%0D【担当者名】%0A%0D【Email】")
    End Sub

End Class
