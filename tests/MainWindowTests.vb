''' <summary>
''' Opens frmSettingSubPC on a fresh database and works its SettingControl children by name,
''' checking SubPC rows through Query. Covered are loading, one control's placeholder, Active and
''' MACAddress rules, a pick from frmPCList, and OK writing back while Cancel does not.
''' </summary>
Public Class MainWindowTests
    Private Shared Function Open() As frmSettingSubPC
        Open = New frmSettingSubPC
        Open.Show()
        Application.DoEvents()
    End Function

    Private Shared Function SubPCs(ByVal f As Form) As SettingControl()
        ' Ctl returns Object, so it is cast to Control to reach its Controls.
        Return CType(Ctl(f, "pnlSubPC"), Control).Controls.Cast(Of SettingControl).ToArray
    End Function

    Private Shared Function Row(ByVal id As Integer) As Object()
        Return Query("SELECT Name, MAC_Address, Active FROM SubPC WHERE ID=" & id).Rows(0).ItemArray
    End Function

    <Fact>
    Sub OpeningFillsMainPCOnceAndShowsEverySubPC()
        FreshDatabase("INSERT INTO SubPC VALUES (1,'PC1','AABBCCDDEEFF',1)")
        Using f = Open()
            Dim ctls = SubPCs(f)
            ' One row inserted, yet five controls: Load's InitSUB added IDs 2 to 5.
            Assert.Equal({1, 2, 3, 4, 5}, ctls.Select(Function(c) c.ID))
            Assert.Equal("PC1", ctls(0).PCName)
            Assert.True(ctls(0).Active)
            ' Loaded active with a MAC set, the state label turns LimeGreen.
            Assert.Equal(Drawing.Color.LimeGreen, Ctl(ctls(0), "lblState").ForeColor)
            Assert.Equal("コンピュータ名", Ctl(ctls(1), "txtPCName").Text)
        End Using
        ' The MainPC count after the first opening must not change on the second, so
        ' MAC_Address_ADD adds once.
        Dim macs = Query("SELECT MAC_Address FROM MainPC").Rows.Count
        Assert.NotEqual(0, macs)
        Open().Dispose()
        Assert.Equal(macs, Query("SELECT MAC_Address FROM MainPC").Rows.Count)
    End Sub

    <Fact>
    Sub SubPCControlEnablesNameAndClearsConnectionOnEdit()
        Using c As New SettingControl
            Dim txt As TextBox = Ctl(c, "txtPCName")
            c.PCName = ""
            Assert.Equal("コンピュータ名", txt.Text)
            ' The placeholder text reads back as an empty PCName.
            Assert.Equal("", c.PCName)
            Assert.False(txt.Enabled)
            c.Active = True
            Assert.True(txt.Enabled)
            Assert.True(Ctl(c, "btnPC").Enabled)
            c.MACAddress = "AABBCCDDEEFF"
            ' Setting PCName by property keeps the MAC; typing in the box below clears it and
            ' shows 未接続.
            c.PCName = "PC9"
            Assert.Equal("AABBCCDDEEFF", c.MACAddress)
            txt.Text = "PC10"
            Assert.Equal("", c.MACAddress)
            Assert.Equal("未接続", Ctl(c, "lblState").Text)
        End Using
    End Sub

    <Fact>
    Sub PCListOffersWorkgroupComputersAndFillsThePick()
        Dim net As New clsNetworkPC
        net.GetNetworkPC()
        ' Through the DirectoryServices stub, this needs the machine's name in /etc/hosts.
        Assert.Contains(Environment.MachineName, net.PCNames)
        Assert.DoesNotContain("localhost", net.PCNames)
        Using host As New Form, c As New SettingControl
            host.Controls.Add(c)
            host.Show()
            c.Active = True
            c.MACAddress = "AABBCCDDEEFF"
            c.cNetworkPC = net
            Dim listed As String() = Nothing
            WithModal(Sub() Ctl(c, "btnPC").PerformClick(),
                      Sub(dlg)
                          Dim lst As ListBox = Ctl(dlg, "lstPC")
                          listed = lst.Items.Cast(Of String).ToArray
                          lst.SelectedItem = Environment.MachineName
                          Ctl(dlg, "btnOK").PerformClick()
                      End Sub)
            Assert.Equal(net.PCNames, listed)
            Assert.Equal(Environment.MachineName, c.PCName)
            ' A pick from the list, like typing, clears the MAC.
            Assert.Equal("", c.MACAddress)
        End Using
    End Sub

    <Fact>
    Sub OKWritesEverySubPCBackAndCancelWritesNothing()
        FreshDatabase("INSERT INTO SubPC VALUES (1,'PC1','AABBCCDDEEFF',0)")
        ' Cancel runs first on the same data, so Row(1) is still the inserted row before OK
        ' changes it.
        For Each btn In {"btnCancel", "btnOK"}
            Using f = Open()
                Dim c = SubPCs(f)(0)
                c.Active = True
                Ctl(c, "txtPCName").Text = "PC2"
                Ctl(f, btn).PerformClick()
                Assert.False(f.Visible)
            End Using
            If btn = "btnCancel" Then Assert.Equal({"PC1", "AABBCCDDEEFF", False}, Row(1))
        Next
        Assert.Equal({"PC2", "", True}, Row(1))
        ' Row 2, never edited, is written back as empty and inactive.
        Assert.Equal({"", "", False}, Row(2))
    End Sub
End Class
