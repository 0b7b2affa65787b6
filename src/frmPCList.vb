''' <summary>
''' ワークグループのコンピュータ一覧。選ばれた名前を PCName で返す。
''' </summary>
Public Class frmPCList

    ''' <summary>
    ''' Filled by the caller through cNetworkPC so several dialogs can share one browse; left unset,
    ''' Load makes a clsNetworkPC of its own.
    ''' </summary>
    Private _cNetworkPC As clsNetworkPC
    Public WriteOnly Property cNetworkPC As clsNetworkPC
        Set(ByVal value As clsNetworkPC)
            _cNetworkPC = value
        End Set
    End Property

    ''' <summary>
    ''' Stays "" unless OK is pressed with a row selected, so an empty PCName means nothing was
    ''' picked.
    ''' </summary>
    Private _PCName As String = ""
    Public ReadOnly Property PCName As String
        Get
            Return _PCName
        End Get
    End Property

    'フォームを表示する時の処理
    Private Sub frmPCList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If _cNetworkPC Is Nothing Then
            _cNetworkPC = New clsNetworkPC
        End If
        ' The network is browsed only the first time; later openings list what was found.
        If _cNetworkPC.PCNames Is Nothing Then
            _cNetworkPC.GetNetworkPC()
        End If
        lstPC.Items.AddRange(_cNetworkPC.PCNames.ToArray)
    End Sub

    'ＯＫボタンを押した時の処理
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If lstPC.SelectedItem IsNot Nothing Then
            _PCName = lstPC.SelectedItem.ToString
        End If
    End Sub

End Class
