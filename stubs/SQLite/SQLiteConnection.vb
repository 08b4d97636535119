' Stand-in for System.Data.SQLite's SQLiteConnection (not restorable here): Mono.Data.Sqlite's connection, which is
' sealed and has neither the (connection string, parseViaFramework) constructor nor LastInsertRowId, does the work.
Public NotInheritable Class SQLiteConnection
    Implements IDisposable

    Private ReadOnly _connection As Mono.Data.Sqlite.SqliteConnection

    ''' <summary>
    ''' Mono's provider always parses the connection string itself, so parseViaFramework changes nothing.
    ''' </summary>
    Public Sub New(connectionString As String, parseViaFramework As Boolean)
        _connection = New Mono.Data.Sqlite.SqliteConnection(connectionString)
    End Sub

    Public ReadOnly Property State As ConnectionState
        Get
            Return _connection.State
        End Get
    End Property

    ''' <summary>
    ''' The rowid of the last row this connection inserted.
    ''' </summary>
    Public ReadOnly Property LastInsertRowId As Long
        Get
            Using command As New Mono.Data.Sqlite.SqliteCommand("SELECT last_insert_rowid()", _connection)
                Return CLng(command.ExecuteScalar())
            End Using
        End Get
    End Property

    Public Sub Open()
        _connection.Open()
    End Sub

    Public Sub Close()
        _connection.Close()
    End Sub

    Public Function BeginTransaction() As Mono.Data.Sqlite.SqliteTransaction
        Return _connection.BeginTransaction()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _connection.Dispose()
    End Sub

    ''' <summary>
    ''' Commands are made on the provider's own connection.
    ''' </summary>
    Public Shared Widening Operator CType(connection As SQLiteConnection) As Mono.Data.Sqlite.SqliteConnection
        Return connection._connection
    End Operator

End Class
