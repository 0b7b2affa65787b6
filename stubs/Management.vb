' Stand-in for System.Management (WMI), which Mono lacks: the two classes that the program asks,
' answered from this machine. Win32_LogicalDisk "C:" is the root file system, its VolumeSerialNumber
' the file-system id; other drives are not found. Win32_ComputerSystem's Domain is the domain name,
' or WORKGROUP with none.
Namespace Global.System.Management

    Friend Class ManagementObjectSearcher
        Implements IDisposable

        Public ReadOnly Property Query As New ObjectQuery

        ''' <summary>
        ''' Only query text ending in " FROM Win32_ComputerSystem" is answered; any other, even with
        ''' a WHERE clause after that class, gives an empty collection, where System.Management
        ''' queries WMI.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim coll As New ManagementObjectCollection
            If Query.QueryString.EndsWith(" FROM Win32_ComputerSystem") Then
                Dim strDomain As New Text.StringBuilder(256)
                Mono.Unix.Native.Syscall.getdomainname(strDomain, CULng(strDomain.Capacity))
                If strDomain.Length = 0 OrElse strDomain.ToString = "(none)" Then
                    strDomain = New Text.StringBuilder("WORKGROUP")
                End If
                coll.Add(New ManagementObject("Win32_ComputerSystem", "Domain", strDomain.ToString))
            End If
            Return coll
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class ObjectQuery
        Public Property QueryString As String = ""
    End Class

    Friend Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
        Implements IDisposable

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class ManagementObject
        Implements IDisposable

        Public ReadOnly Property Properties As New PropertyDataCollection

        Public Sub New(ByVal path As String)
            If path = "Win32_LogicalDisk.DeviceID=""C:""" Then
                Dim stat As Mono.Unix.Native.Statvfs
                Mono.Unix.Native.Syscall.statvfs("/", stat)
                Properties.Add(New PropertyData("VolumeSerialNumber", (stat.f_fsid And &HFFFFFFFFUL).ToString("X8")))
            End If
        End Sub

        Friend Sub New(ByVal path As String, ByVal name As String, ByVal value As Object)
            Properties.Add(New PropertyData(name, value))
        End Sub

        ''' <summary>
        ''' A name not in Properties makes Find return Nothing, so .Value throws
        ''' NullReferenceException here; System.Management throws ManagementException.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Properties.Find(Function(p) p.Name = name).Value
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Friend Class PropertyDataCollection
        Inherits List(Of PropertyData)

        Public Shadows Function GetEnumerator() As PropertyDataEnumerator
            Return New PropertyDataEnumerator(Me)
        End Function

        Friend Class PropertyDataEnumerator
            Private ReadOnly Items As List(Of PropertyData)
            Private Index As Integer = -1

            Public Sub New(ByVal list As List(Of PropertyData))
                Items = list
            End Sub

            Public Function MoveNext() As Boolean
                Index += 1
                Return Index < Items.Count
            End Function

            Public ReadOnly Property Current As PropertyData
                Get
                    Return Items(Index)
                End Get
            End Property
        End Class
    End Class

    Friend Class PropertyData
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

End Namespace
