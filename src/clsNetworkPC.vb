Imports System.Management
Imports System.DirectoryServices

Public Class clsNetworkPC
    ''' <summary>
    ''' Stays Nothing until GetNetworkPC runs. After that, each call clears and refills the same
    ''' list instance, so a reference taken earlier sees the new names.
    ''' </summary>
    Private _PCNames As List(Of String)
    Public Sub New()
        _PCNames = Nothing
    End Sub
    Public ReadOnly Property PCNames() As List(Of String)
        Get
            Return _PCNames
        End Get
    End Property

    ''' <summary>
    ''' Reads Win32_ComputerSystem.Domain through WMI. On a machine not joined to a domain this
    ''' holds the workgroup name. If several rows return, the last wins; if none return, the result
    ''' is an empty string.
    ''' </summary>
    Private Function GetMyWorkGroup() As String
        Dim objManagementSearcher As New ManagementObjectSearcher
        Dim objManagementObjectCollection As ManagementObjectCollection
        Dim objManagementObject As ManagementObject

        GetMyWorkGroup = ""
        objManagementSearcher.Query.QueryString = "SELECT Domain FROM Win32_ComputerSystem"
        objManagementObjectCollection = objManagementSearcher.Get()
        For Each objManagementObject In objManagementObjectCollection
            GetMyWorkGroup = objManagementObject("Domain").ToString()
            objManagementObject.Dispose()
        Next
        objManagementObjectCollection.Dispose()
        objManagementSearcher.Dispose()

    End Function
    Public Sub GetNetworkPC()
        Dim objDirectoryEntry, objPCDirectoryEntry As DirectoryEntry

        objDirectoryEntry = New DirectoryEntry
        ' The WinNT provider shows the members of that domain or workgroup as child entries of
        ' this path.
        objDirectoryEntry.Path = "WinNT://" & GetMyWorkGroup()

        If _PCNames Is Nothing Then
            _PCNames = New List(Of String)
        Else
            _PCNames.Clear()
        End If

        Try
            ' Keeps only children whose schema class is Computer and disposes each child after
            ' reading it. If enumeration throws, the list is left partly filled, and the exception
            ' propagates after the root entry is disposed.
            For Each objPCDirectoryEntry In objDirectoryEntry.Children
                If objPCDirectoryEntry.SchemaClassName = "Computer" Then
                    _PCNames.Add(objPCDirectoryEntry.Name)
                End If
                objPCDirectoryEntry.Dispose()
            Next
        Finally
            objDirectoryEntry.Dispose()
        End Try
    End Sub
End Class
