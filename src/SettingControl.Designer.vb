<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.txtPCName = New System.Windows.Forms.TextBox()
        Me.lblState = New System.Windows.Forms.Label()
        Me.grpSubPC = New System.Windows.Forms.GroupBox()
        Me.btnPC = New System.Windows.Forms.Button()
        Me.grpSubPC.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Location = New System.Drawing.Point(6, 18)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(100, 16)
        Me.chkActive.TabIndex = 0
        Me.chkActive.Text = "利用を許可する"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'txtPCName
        '
        Me.txtPCName.Enabled = False
        Me.txtPCName.ForeColor = System.Drawing.Color.LightSteelBlue
        Me.txtPCName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPCName.Location = New System.Drawing.Point(112, 16)
        Me.txtPCName.Name = "txtPCName"
        Me.txtPCName.Size = New System.Drawing.Size(139, 19)
        Me.txtPCName.TabIndex = 1
        Me.txtPCName.Text = "コンピュータ名"
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.ForeColor = System.Drawing.Color.LightGray
        Me.lblState.Location = New System.Drawing.Point(272, 19)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(41, 12)
        Me.lblState.TabIndex = 3
        Me.lblState.Text = "未接続"
        '
        'grpSubPC
        '
        Me.grpSubPC.Controls.Add(Me.btnPC)
        Me.grpSubPC.Controls.Add(Me.chkActive)
        Me.grpSubPC.Controls.Add(Me.lblState)
        Me.grpSubPC.Controls.Add(Me.txtPCName)
        Me.grpSubPC.Location = New System.Drawing.Point(3, 3)
        Me.grpSubPC.Name = "grpSubPC"
        Me.grpSubPC.Size = New System.Drawing.Size(317, 44)
        Me.grpSubPC.TabIndex = 4
        Me.grpSubPC.TabStop = False
        Me.grpSubPC.Text = "サブPC"
        '
        'btnPC
        '
        Me.btnPC.Enabled = False
        Me.btnPC.Location = New System.Drawing.Point(251, 16)
        Me.btnPC.Name = "btnPC"
        Me.btnPC.Size = New System.Drawing.Size(19, 19)
        Me.btnPC.TabIndex = 4
        Me.btnPC.Text = "..."
        Me.btnPC.UseVisualStyleBackColor = True
        '
        'SettingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpSubPC)
        Me.Name = "SettingControl"
        Me.Size = New System.Drawing.Size(323, 50)
        Me.grpSubPC.ResumeLayout(False)
        Me.grpSubPC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtPCName As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents grpSubPC As System.Windows.Forms.GroupBox
    Friend WithEvents btnPC As System.Windows.Forms.Button

End Class
