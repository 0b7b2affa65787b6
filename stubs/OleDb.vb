' Stand-in for System.Data.OleDb and the Jet 4.0 provider, which Mono lacks: the members that the
' program calls, handed to SQLite through Mono.Data.Sqlite. Data Source names an SQLite file; the
' provider and the password are left aside. Parameters are positional (?), as in OleDb.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend Connection As Mono.Data.Sqlite.SqliteConnection

        Public Property ConnectionString As String = ""

        Public Sub Open()
            Dim strFile As String = ""
            For Each strPart As String In ConnectionString.Split(";"c)
                If strPart.StartsWith("Data Source=") Then
                    strFile = strPart.Substring("Data Source=".Length).Replace("\", "/")
                End If
            Next
            ' Like Jet, a missing file is an error rather than a new database.
            Connection = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & strFile & ";FailIfMissing=True")
            Connection.Open()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Connection.BeginTransaction())
        End Function

        Public Sub Close()
            If Connection IsNot Nothing Then Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Connection IsNot Nothing Then Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend Transaction As Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal trans As Mono.Data.Sqlite.SqliteTransaction)
            Transaction = trans
        End Sub

        Public Sub Commit()
            Transaction.Commit()
        End Sub

        Public Sub Rollback()
            Transaction.Rollback()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Transaction.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend Command As Mono.Data.Sqlite.SqliteCommand

        Public Sub New(ByVal strSql As String, ByVal cn As OleDbConnection, Optional ByVal trans As OleDbTransaction = Nothing)
            ' cn.Connection is read here, so a command made before cn.Open holds no connection and
            ' fails when run; OleDbCommand takes its connection only at execution.
            Command = New Mono.Data.Sqlite.SqliteCommand(strSql, cn.Connection)
            If trans IsNot Nothing Then Command.Transaction = trans.Transaction
            Parameters = New OleDbParameterCollection(Command)
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Command As Mono.Data.Sqlite.SqliteCommand

        Friend Sub New(ByVal cmd As Mono.Data.Sqlite.SqliteCommand)
            Command = cmd
        End Sub

        ' The name plays no part: values bind to the ? marks in the order they are added.
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            ' Returns nothing, where OleDb's AddWithValue returns the new OleDbParameter.
            Command.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = value})
        End Sub
    End Class

    ''' <summary>
    ''' Unlike OleDbDataReader, this reader is not IDisposable and has only Read, Item by name and
    ''' Close, so a Using block on it does not compile.
    ''' </summary>
    Public Class OleDbDataReader
        Private ReadOnly Reader As Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(ByVal dr As Mono.Data.Sqlite.SqliteDataReader)
            Reader = dr
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly Adapter As Mono.Data.Sqlite.SqliteDataAdapter

        Public Sub New(ByVal cmd As OleDbCommand)
            Adapter = New Mono.Data.Sqlite.SqliteDataAdapter(cmd.Command)
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Return Adapter.Fill(dt)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Adapter.Dispose()
        End Sub
    End Class

End Namespace
