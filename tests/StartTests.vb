''' <summary>
''' The start-up checks and Cancel end the process, so they run in a child Activation.exe, seen and
''' pressed through xdotool. Window names are matched by their ASCII captions.
''' </summary>
Public Class StartTests
    Private Const KeyPath As String = "SOFTWARE\AllaDex\dreamSimple\B"

    Private Shared Function Window(ByVal name As String) As String
        For i = 1 To 40
            Dim id = Run("xdotool", "search --onlyvisible --name """ & name & """").Trim
            If id <> "" Then Return id.Split(CChar(vbLf))(0)
            Threading.Thread.Sleep(250)
        Next
        Return ""
    End Function

    ''' <summary>Starts the program and tells whether the activation dialog shows before the main window.</summary>
    Private Shared Function AsksForActivation() As Boolean
        Using p = Start("mono", "Activation.exe")
            AsksForActivation = Window("^SerialNo$") <> "" AndAlso Window("^\.\.\.$") = ""
            p.Kill()
        End Using
    End Function

    <Fact>
    Sub MissingDatabaseIsToldAndEnds()
        IO.File.Delete(DbFile)
        Using p = Start("mono", "Activation.exe")
            Dim box = Window("^DB")
            Assert.NotEqual("", box)
            Run("xdotool", "key --window " & box & " Return")
            Assert.True(p.WaitForExit(10000))
        End Using
    End Sub

    <Fact>
    Sub ActivationDialogShowsWithoutAMatchingRelease()
        FreshDatabase()
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKey(KeyPath, False)
        Assert.True(AsksForActivation())
        Assert.True(AsksForActivation())
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(KeyPath)
            key.SetValue("Release", "NOMATCH")
        End Using
        Assert.True(AsksForActivation())
    End Sub

    <Fact>
    Sub CancelEndsTheProgram()
        FreshDatabase()
        Using p = Start("mono", "Activation.exe")
            Run("xdotool", "mousemove --window " & Window("^Cancel$") & " 5 5 click 1")
            Assert.True(p.WaitForExit(10000))
            Assert.Equal("", Window("^\.\.\.$"))
        End Using
    End Sub
End Class
