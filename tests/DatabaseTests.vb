''' <summary>
''' Checks clsCommon and clsDB on a fresh database, and clsLog's DBLog.log, read as Shift-JIS.
''' Failed SQL gives Nothing or False and a log entry; the log puts new entries first and keeps a
''' thousand lines.
''' </summary>
Public Class DatabaseTests
    Private ReadOnly LogFile As String = IO.Path.Combine(Folder, "DBLog.log")
    Private ReadOnly ShiftJis As Text.Encoding = Text.Encoding.GetEncoding("shift_jis")

    <Fact>
    Sub InitSubFillsUpToRestrictionOnce()
        FreshDatabase("INSERT INTO SubPC VALUES (1,'A','',1)", "INSERT INTO SubPC VALUES (2,'B','',0)")
        Assert.True(clsCommon.InitSUB())
        Assert.True(clsCommon.InitSUB())
        ' Two rows in and two calls, yet IDs run 1 to 5 once each, and row 1 keeps its name.
        Assert.Equal({1L, 2L, 3L, 4L, 5L}, Query("SELECT ID FROM SubPC ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
        Assert.Equal("A", Query("SELECT Name FROM SubPC WHERE ID=1").Rows(0)(0))
        ' With the file gone both return False rather than throw.
        IO.File.Delete(DbFile)
        Assert.False(clsCommon.InitSUB())
        Assert.False(clsCommon.MAC_Address_ADD())
    End Sub

    <Fact>
    Sub ErrorsAreLoggedNewestFirst()
        FreshDatabase()
        IO.File.Delete(LogFile)
        Dim cn = clsDB.OpenDB()
        Assert.Null(clsDB.GetDataFromSql(cn, "SELECT * FROM NoTable"))
        ' Matching no row gives False too, but writes no log line, as the SubPC check shows.
        Assert.False(clsDB.UpdateData(cn, "UPDATE SubPC SET Name='x' WHERE ID=9"))
        Assert.False(clsDB.UpdateData(cn, "DELETE FROM NoTable"))
        clsDB.CloseDB(cn)
        Dim text = IO.File.ReadAllText(LogFile, ShiftJis)
        Assert.Matches("^\S+ \S+ 【UpdateData】[^【]*\[DELETE FROM NoTable\]\r\n\S+ \S+ 【GetDataFromSql】", text)
        Assert.DoesNotContain("SubPC", text)
    End Sub

    <Fact>
    Sub LogKeepsThousandLinesAndResultsAppend()
        ' A full log of 1000 lines: two new entries go on top and the last two old lines drop off.
        IO.File.WriteAllText(LogFile, String.Concat(Enumerable.Range(1, 1000).Select(Function(i) "old" & i & vbCrLf)), ShiftJis)
        Using log As New clsLog("DBLog.log")
            log.WriteLog("new1")
            log.WriteLog("new2")
        End Using
        Dim lines = IO.File.ReadAllLines(LogFile, ShiftJis)
        Assert.Equal(1000, lines.Length)
        Assert.EndsWith(" new2", lines(0))
        Assert.EndsWith(" new1", lines(1))
        Assert.Equal("old1", lines(2))
        Using log As New clsLog("DBLog.log")
            log.WriteResult("結果", False)
        End Using
        Assert.Equal(lines.Concat({"結果"}), IO.File.ReadAllLines(LogFile, ShiftJis))
        ' With True, the result sits under new3 at the top rather than after the old lines.
        Using log As New clsLog("DBLog.log", True)
            log.WriteResult("結果", False)
            log.WriteLog("new3")
        End Using
        lines = IO.File.ReadAllLines(LogFile, ShiftJis)
        Assert.EndsWith(" new3", lines(0))
        Assert.Equal("結果", lines(1))
        Using log As New clsLog("NoFolder\DBLog.log")
            log.WriteLog("new4")
        End Using
    End Sub
End Class
