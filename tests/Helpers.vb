<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a fresh database from the schema, and runs forms and child programs.
''' </summary>
Module Helpers
    Public ReadOnly Folder As String = Application.StartupPath
    Private ReadOnly Display As String = Environment.GetEnvironmentVariable("DISPLAY")
    Public ReadOnly DbFile As String = IO.Path.Combine(Folder, "B_db", "B1SimDB.mdb")
    Public Const KeyPath As String = "SOFTWARE\AllaDex\dreamSimple\B"

    Public Sub FreshDatabase(ParamArray sql As String())
        IO.File.Delete(DbFile)
        Run("sqlite3", """" & DbFile & """ "".read B_db/schema.sql""")
        For Each s As String In sql
            Run("sqlite3", """" & DbFile & """ """ & s & """")
        Next
    End Sub

    Public Function Query(ByVal sql As String) As DataTable
        Dim cn = clsDB.OpenDB()
        Query = clsDB.GetDataFromSql(cn, sql)
        clsDB.CloseDB(cn)
    End Function

    ''' <summary>Starts a program in the test folder, on the given display or else the runner's.</summary>
    Public Function Start(ByVal file As String, ByVal args As String, Optional ByVal onDisplay As String = Nothing) As Diagnostics.Process
        Dim psi As New Diagnostics.ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Folder}
        psi.EnvironmentVariables("DISPLAY") = If(onDisplay, Display)
        Return Diagnostics.Process.Start(psi)
    End Function

    Public Function Run(ByVal file As String, ByVal args As String, Optional ByVal onDisplay As String = Nothing) As String
        Using p = Start(file, args, onDisplay)
            Run = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
        End Using
    End Function

    ''' <summary>Runs act while a timer does onTick for the modal window that act opens.</summary>
    Public Sub WithModal(ByVal act As Action, ByVal onTick As Action(Of Form))
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
                                   If f IsNot Nothing Then t.Stop() : onTick(f)
                               End Sub
            t.Start()
            act()
        End Using
    End Sub
    Public Function Ctl(ByVal parent As Control, ByVal name As String) As Object
        Return parent.Controls.Find(name, True)(0)
    End Function
End Module
