''' <summary>
''' サブPC設定画面。SubPC の各行を SettingControl で表示し、OK で書き戻す。
''' </summary>
Public Class frmSettingSubPC

    'フォームを表示する時の処理
    Private Sub frmSettingSubPC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cn As System.Data.OleDb.OleDbConnection
        Dim dtSubPC As DataTable
        ' One browse of the network serves every control's PC list.
        Dim cNetworkPC As New clsNetworkPC

        ' These run before the SubPC read; the tests show InitSUB adding rows up to ID 5 and
        ' MAC_Address_ADD filling MainPC once, and their False results on a missing database are
        ' ignored here.
        clsCommon.MAC_Address_ADD()
        clsCommon.InitSUB()

        cn = clsDB.OpenDB
        If cn Is Nothing Then Exit Sub
        dtSubPC = clsDB.GetDataFromSql(cn, "SELECT * FROM SubPC ORDER BY ID")
        ' Closed before any control is built; the filled DataTable keeps the rows.
        clsDB.CloseDB(cn)
        If dtSubPC Is Nothing Then Exit Sub

        ' Controls are added in ID order, which is also the order btnOK writes them back.
        For Each dr As DataRow In dtSubPC.Rows
            Dim ctl As New SettingControl
            ctl.ID = CInt(dr("ID"))
            ' Active goes before MACAddress, whose setter colours the state by it.
            ctl.Active = CBool(dr("Active"))
            ctl.PCName = dr("Name").ToString
            ctl.MACAddress = dr("MAC_Address").ToString
            ctl.cNetworkPC = cNetworkPC
            pnlSubPC.Controls.Add(ctl)
        Next
        dtSubPC.Dispose()
    End Sub

    'ＯＫボタンを押した時の処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim cn As System.Data.OleDb.OleDbConnection

        cn = clsDB.OpenDB
        If cn Is Nothing Then Exit Sub
        Try
            ' Every child of pnlSubPC must be a SettingControl, or the cast throws.
            For Each ctl As SettingControl In pnlSubPC.Controls
                ' Values bind to the ? marks by position, so the AddWithValue calls must stay in
                ' Name, MAC_Address, Active, ID order.
                Using cmd As New System.Data.OleDb.OleDbCommand("UPDATE SubPC SET Name=?, MAC_Address=?, Active=? WHERE ID=?", cn)
                    cmd.Parameters.AddWithValue("@Name", ctl.PCName)
                    cmd.Parameters.AddWithValue("@MAC_Address", ctl.MACAddress)
                    cmd.Parameters.AddWithValue("@Active", ctl.Active)
                    cmd.Parameters.AddWithValue("@ID", ctl.ID)
                    ' Each UPDATE commits on its own; if one throws, earlier rows stay written,
                    ' Finally still closes the connection, and the form stays open.
                    cmd.ExecuteNonQuery()
                End Using
            Next
        Finally
            clsDB.CloseDB(cn)
        End Try
        Me.Close()
    End Sub

    'キャンセルボタンを押した時の処理
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
