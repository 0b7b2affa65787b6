''' <summary>
''' Shows the fPassWord activation dialog in this process on a fresh database, pumps messages once
''' so its Load runs, and checks controls found by name. Covered are the serial made and kept in
''' mstPass, its seven-day life, the contact label shown, a wrong unlock key refused, and the mail
''' link passed to xdg-open.
''' </summary>
Public Class ActivationDialogTests
    Private Shared Function Open() As Form
        Open = New fPassWord
        Open.Show()
        Application.DoEvents()
    End Function

    <Fact>
    Sub NewSerialIsMadeFromDayVolumeSerialAndMonthAndShownAgain()
        FreshDatabase()
        Dim fsid = Run("stat", "-f -c %i /").Trim.PadLeft(16, "0"c).Substring(0, 8).ToUpper
        ' Expected serial: MakeLockKey of the day, the first eight hex digits of the padded root
        ' file-system id from stat, and the month, e.g. "05" & fsid & "11" on 5 November.
        Dim serial = cUnLockKey.MakeLockKey(Format(Now, "dd") & fsid & Format(Now, "MM"))
        ' The second opening must show the same serial; the query after the loop finds a single
        ' mstPass row.
        For i = 1 To 2
            Using f = Open()
                Assert.Equal("SIM-B-" & serial, Ctl(f, "txtSerialKey").Text)
                Assert.Equal(Format(Now.AddDays(7), "yyyy年MM月dd") & " まで", Ctl(f, "lblDate").Text)
            End Using
        Next
        Assert.Equal({serial}, Query("SELECT SerialNo FROM mstPass").Rows.Cast(Of DataRow).Select(Function(r) r(0)))
    End Sub

    <Fact>
    Sub StoredSerialIsShownForSevenDaysOnly()
        ' OLD, eight days old, is past seven days and replaced; WEEK, six days old, is kept and
        ' shown until tomorrow.
        FreshDatabase("INSERT INTO mstPass VALUES ('OLD','','" & Format(Now.AddDays(-8), "yyyy/MM/dd") & "')")
        Using f = Open()
            Assert.NotEqual("SIM-B-OLD", Ctl(f, "txtSerialKey").Text)
        End Using
        FreshDatabase("INSERT INTO mstPass VALUES ('WEEK','','" & Format(Now.AddDays(-6), "yyyy/MM/dd") & "')")
        Using f = Open()
            Assert.Equal("SIM-B-WEEK", Ctl(f, "txtSerialKey").Text)
            Assert.Equal(Format(Now.AddDays(1), "yyyy年MM月dd") & " まで", Ctl(f, "lblDate").Text)
        End Using
    End Sub

    <Fact>
    Sub ConnectedShowsTheMailAddress()
        FreshDatabase()
        Using f = Open()
            Assert.True(Ctl(f, "lblEmail").Visible)
            Assert.False(Ctl(f, "lblTel").Visible)
        End Using
    End Sub

    <Fact>
    Sub WrongKeyIsUpperCasedAndRefused()
        FreshDatabase()
        ' Release must read the same after the refusal; ?. makes a missing key Nothing.
        Dim before = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(KeyPath)?.GetValue("Release")
        Using f = Open()
            Dim txt As TextBox = Ctl(f, "txtUnLockKey")
            txt.Text = "abc1"
            Assert.Equal("ABC1", txt.Text)
            Dim shown As String = Nothing
            WithModal(Sub() Ctl(f, "btnOK").PerformClick(),
                      Sub(box)
                          ' The text comes from the box's non-public msgbox_text field.
                          shown = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                          box.Close()
                      End Sub)
            Assert.Equal("解除キーが違います。", shown)
        End Using
        Assert.Equal(before, Microsoft.Win32.Registry.LocalMachine.OpenSubKey(KeyPath)?.GetValue("Release"))
    End Sub

    <Fact>
    Sub EmailLinkHandsTheSerialToTheMailProgram()
        FreshDatabase()
        Dim bin = IO.Path.Combine(Folder, "fakebin"), sent = IO.Path.Combine(Folder, "xdg-open.txt")
        IO.Directory.CreateDirectory(bin)
        IO.File.Delete(sent)
        ' This fake xdg-open, first on PATH, writes its argument to xdg-open.txt.
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & sent & """" & vbLf)
        Run("chmod", "+x fakebin/xdg-open")
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path)
        Try
            Using f = Open()
                Dim lbl As LinkLabel = Ctl(f, "lblEmail")
                ' OnLinkClicked is protected, so reflection raises LinkClicked for the first link.
                GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lbl, {New LinkLabelLinkClickedEventArgs(lbl.Links(0))})
                ' xdg-open is not awaited, so the file is polled for up to five seconds.
                For i = 1 To 50
                    If IO.File.Exists(sent) AndAlso IO.File.ReadAllText(sent) <> "" Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                Dim mail = IO.File.ReadAllText(sent)
                Assert.StartsWith("mailto:support@vendor.example?subject=", mail)
                Assert.Contains("シリアル番号：" & Ctl(f, "txtSerialKey").Text, mail)
            End Using
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub
End Class
