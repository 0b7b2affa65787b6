' Stand-in for System.Diagnostics.Process.Start(String), whose shell-execute under Mono 6.8 never
' hands a URL on: the address goes to the desktop's opener, xdg-open.
Namespace Global.System.Diagnostics

    Friend Class Process
        Public Shared Sub Start(ByVal fileName As String)
            Microsoft.VisualBasic.Interaction.Shell("xdg-open """ & fileName & """", AppWinStyle.NormalFocus)
        End Sub
    End Class

End Namespace
