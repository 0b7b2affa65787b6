''' <summary>
''' A user control that edits one sub-PC slot: a check box turns the slot on, a text box holds the
''' computer name behind a placeholder hint, a label shows the connection state, and a button picks
''' a name from a list dialog. The label text follows MACAddress, while its colour depends on both
''' MACAddress and the check box. Any name change not made through PCName clears MACAddress, so the
''' slot drops back to unconnected. SetOuter tells programmatic writes apart from user edits, and
''' the object given through cNetworkPC is passed on to the dialog.
''' </summary>
Public Class SettingControl

    '----------------------------------------------------------------------------------------------
    'プロパティ・イベントの宣言  -----------------------------------------------------------------
    '----------------------------------------------------------------------------------------------
#Region "発生イベント  -------------------------------------------------------------------------------------------"

#End Region    '---------------------------------------------------------------------------------------

#Region "プロパティ -----------------------------------------------------------------------------------------------"
    Private _ID As Integer = 0
    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
            ' The group box caption tracks the number, so setting 3 shows "サブPC3".
            Me.grpSubPC.Text = "サブPC" & value
        End Set
    End Property

    Private _Active As Boolean = False
    Public Property Active As Boolean
        Get
            ' Reads the check box rather than _Active, so a user click is reflected; _Active only
            ' records the last value set from code.
            Return chkActive.Checked
        End Get
        Set(ByVal value As Boolean)
            _Active = value
            chkActive.Checked = value
        End Set
    End Property

    Private _PCName As String = ""
    Public Property PCName As String
        Get
            ' The placeholder counts as no name, so a slot left blank returns "" rather than the
            ' hint text.
            If txtPCName.Text = "コンピュータ名" Then
                Return ""
            Else
                Return txtPCName.Text
            End If
        End Get
        Set(ByVal value As String)
            _PCName = value
            ' Raised around the text writes so that txtPCName_TextChanged leaves MACAddress alone;
            ' it must be cleared again afterwards or later user edits would stop resetting the
            ' connection state.
            SetOuter = True
            ' An empty name puts the hint back in light steel blue, and a real name uses the
            ' normal text colour, matching the Enter and Leave handlers.
            If value = "" Then
                txtPCName.Text = "コンピュータ名"
                txtPCName.ForeColor = Color.LightSteelBlue
            Else
                txtPCName.Text = value
                txtPCName.ForeColor = SystemColors.ControlText
            End If
            SetOuter = False
        End Set
    End Property

    Private _MACAddress As String = ""
    Public Property MACAddress As String
        Get
            Return _MACAddress
        End Get
        Set(ByVal value As String)
            ' Only "" counts as unconnected; any other string, whatever its form, shows the
            ' connected text.
            _MACAddress = value

            ' Label colour depends on connection and the check box: gray or light gray when
            ' unconnected, lime green or dark sea green when connected.
            If value = "" Then
                Me.lblState.Text = "未接続"
                If chkActive.Checked Then
                    Me.lblState.ForeColor = Color.Gray
                Else
                    Me.lblState.ForeColor = Color.LightGray
                End If
            Else
                Me.lblState.Text = "接続済"
                If chkActive.Checked Then
                    Me.lblState.ForeColor = Color.LimeGreen
                Else
                    Me.lblState.ForeColor = Color.DarkSeaGreen
                End If
            End If
        End Set
    End Property

    Public WriteOnly Property cNetworkPC As clsNetworkPC
        Set(ByVal value As clsNetworkPC)
            ' Kept only to be handed to the PC list dialog in btnPC_Click.
            _cNetworkPC = value
        End Set
    End Property

#End Region    '------------------------------------------------------------------------------------------------------

#Region "プロパティ保持変数 ------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' True only while PCName writes the text box; it is checked by txtPCName_TextChanged.
    ''' </summary>
    Private SetOuter As Boolean = False

    Private _cNetworkPC As clsNetworkPC

#End Region    '-------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------
    'イベント  -----------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------
    Private Sub chkActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActive.CheckedChanged
        Try
            ' Same colour scheme as MACAddress.
            Me.txtPCName.Enabled = chkActive.Checked
            Me.btnPC.Enabled = chkActive.Checked

            ' Both this handler and the MACAddress setter can change the colour last, so their
            ' four cases must stay the same.
            If chkActive.Checked Then
                If _MACAddress = "" Then
                    Me.lblState.ForeColor = Color.Gray
                Else
                    Me.lblState.ForeColor = Color.LimeGreen
                End If
            Else
                If _MACAddress = "" Then
                    Me.lblState.ForeColor = Color.LightGray
                Else
                    Me.lblState.ForeColor = Color.DarkSeaGreen
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtPCName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPCName.Enter
        ' Clearing the hint gives the user an empty box. Because SetOuter is false here, this also
        ' fires TextChanged and clears MACAddress, and so does restoring the hint on Leave.
        If txtPCName.Text = "コンピュータ名" Then
            txtPCName.Text = ""
            txtPCName.ForeColor = SystemColors.ControlText
        End If
    End Sub

    Private Sub txtPCName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPCName.Leave
        If txtPCName.Text = "" Then
            txtPCName.Text = "コンピュータ名"
            txtPCName.ForeColor = Color.LightSteelBlue
        End If
    End Sub

    Private Sub txtPCName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPCName.TextChanged
        ' Typing, focus changes that swap the placeholder and names chosen in the dialog all land
        ' here and reset the slot to unconnected.
        If SetOuter = False Then
            MACAddress = ""
        End If
    End Sub

    Private Sub btnPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPC.Click
        Try

            ' Using disposes the modal dialog once it closes, whatever the result.
            Using dlg As New frmPCList
                dlg.cNetworkPC = _cNetworkPC
                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' A cancelled dialog or an empty choice leaves the current name and connection
                    ' state untouched.
                    If dlg.PCName <> "" Then
                        ' Written with SetOuter false, so picking a name also clears MACAddress
                        ' through TextChanged.
                        txtPCName.Text = dlg.PCName
                        Me.txtPCName.ForeColor = SystemColors.ControlText
                    End If
                End If
            End Using
        Catch ex As Exception
            ' Any failure while opening or reading the dialog is shown in an error box under the
            ' computer-name caption instead of propagating.
            MessageBox.Show(ex.Message, "コンピュータ名", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    'イベント以外から呼ばれる関数   --------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------
#Region "Private/Protected関数 -----------------------------------------------------------------------------------------------------------------------------"

#End Region    '-------------------------------------------------------------------------------------------------------------------------

#Region "Public関数 ------------------------------------------------------------------------------------------------------------------------------------------------"

#End Region    '------------------------------------------------------------------------------------------------------------------------

End Class
