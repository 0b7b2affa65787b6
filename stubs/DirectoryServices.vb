' Stand-in for System.DirectoryServices' WinNT:// provider, which Mono lacks: the workgroup's
' browse list is the host names this machine knows from /etc/hosts, localhost and ip6- names left
' out, each a "Computer".
Namespace Global.System.DirectoryServices

    Friend Class DirectoryEntry
        Implements IDisposable

        Public Property Path As String = ""
        Public Property Name As String = ""
        Public Property SchemaClassName As String = ""

        Public ReadOnly Property Children As List(Of DirectoryEntry)
            Get
                Dim lst As New List(Of DirectoryEntry)
                If Path.StartsWith("WinNT://") Then
                    For Each strLine As String In IO.File.ReadAllLines("/etc/hosts")
                        Dim strFields As String() = strLine.Split("#"c)(0).Split(New Char() {" "c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
                        For Each strHost As String In strFields.Skip(1)
                            If strHost <> "localhost" AndAlso Not strHost.StartsWith("ip6-") AndAlso Not lst.Exists(Function(d) d.Name = strHost) Then
                                lst.Add(New DirectoryEntry With {.Path = Path & "/" & strHost, .Name = strHost, .SchemaClassName = "Computer"})
                            End If
                        Next
                    Next
                End If
                Return lst
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
