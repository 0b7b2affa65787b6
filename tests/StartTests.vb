''' <summary>An X display of their own for the child programs, apart from the test runner's windows.</summary>
Public Class ChildDisplay
    Implements IDisposable

    Public ReadOnly Name As String = ":" & (200 + Diagnostics.Process.GetCurrentProcess().Id Mod 500)
    Private ReadOnly Server As Diagnostics.Process = Start("Xvfb", Name & " -noreset -screen 0 1024x768x24")

    Public Sub New()
        For i = 1 To 40
            If Run("xdotool", "getdisplaygeometry", Name) <> "" Then Exit For
            Threading.Thread.Sleep(250)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
    End Sub
End Class

''' <summary>
''' The start-up checks and Cancel end the process, so they run in a child Activation.exe, seen and
''' pressed through xdotool. Window names are matched by their ASCII captions.
''' </summary>
Public Class StartTests
    Implements IClassFixture(Of ChildDisplay)

    Private ReadOnly Screen As String

    Public Sub New(ByVal d As ChildDisplay)
        Screen = d.Name
    End Sub

    Private Function Window(ByVal name As String) As String
        For i = 1 To 40
            Dim id = Run("xdotool", "search --onlyvisible --name """ & name & """", Screen).Trim
            If id <> "" Then Return id.Split(CChar(vbLf))(0)
            Threading.Thread.Sleep(250)
        Next
        Return ""
    End Function

    ''' <summary>Starts the program and tells whether the activation dialog shows before the main window.</summary>
    Private Function AsksForActivation() As Boolean
        Using p = Start("mono", "Activation.exe", Screen)
            AsksForActivation = Window("^SerialNo$") <> "" AndAlso Window("^\.\.\.$") = ""
            p.Kill()
            p.WaitForExit()
        End Using
    End Function

    <Fact>
    Sub MissingDatabaseIsToldAndEnds()
        IO.File.Delete(DbFile)
        Using p = Start("mono", "Activation.exe", Screen)
            Dim box = Window("^DB")
            Assert.NotEqual("", box)
            Run("xdotool", "key --window " & box & " Return", Screen)
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub

    <Fact>
    Sub ActivationDialogShowsWithoutAMatchingRelease()
        FreshDatabase()
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKey(KeyPath, False)
        Assert.True(AsksForActivation())
        FreshDatabase("INSERT INTO mstPass VALUES ('SERIAL','','" & Format(Now, "yyyy/MM/dd") & "')")
        Assert.True(AsksForActivation())
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(KeyPath)
            key.SetValue("Release", "NOMATCH")
        End Using
        Assert.True(AsksForActivation())
    End Sub

    <Fact>
    Sub CancelEndsTheProgram()
        FreshDatabase()
        Using p = Start("mono", "Activation.exe", Screen)
            Dim btn = Window("^Cancel$")
            For i = 1 To 10
                Run("xdotool", "mousemove --window " & btn & " 5 5 click 1", Screen)
                If p.WaitForExit(1000) Then Exit For
            Next
            Assert.True(p.HasExited)
            Assert.Equal("", Window("^\.\.\.$"))
        End Using
    End Sub
End Class
