Imports System.Data.SQLite
Imports RENLAVO.Sources
Imports RENLAVO.Utilities

''' <summary>
''' Keeps one SQLite connection per instance. Close must run before any other member, because it is
''' the only place _connection is created and every query method uses it directly. Each write method
''' runs in its own transaction, so its statements are stored together or not at all.
''' </summary>
Friend NotInheritable Class SqliteStore
    Inherits StorageBackendBase
    Implements IDisposable

    ''' <summary>
    ''' Nothing until Close runs, and Nothing again after Clear or ReleaseResources.
    ''' </summary>
    Dim _connection As SQLiteConnection
    Dim _databasePath As String = String.Empty
    ''' <summary>
    ''' Holds the row id of the last job stored by Insert. Open resets it to 0.
    ''' </summary>
    Dim _position As Long
    Dim _transaction As SQLiteTransaction
    Dim _disposed As Boolean

    Public Sub New(databasePath As String)
        Me._databasePath = databasePath
    End Sub

    Public Function GetConnection() As SQLiteConnection
        Return Me._connection
    End Function

    Public Function GetDatabasePath() As String
        Return Me._databasePath
    End Function

    Public Overrides Function GetPosition() As Long
        Return Me._position
    End Function

    Public Overrides Sub Insert(job As JobContext)
        Try
            Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
                Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                    command.CommandText = StringResources2.GetString(-1982325712)
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325476), job.GetHostName())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325493), job.GetPriority())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325445), job.GetState())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325461), job.GetSourceFileName())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325415), job.GetSourceRoot())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325427), job.GetLogPath())
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982325392), job.GetTempPath())

                    ' Catch followed by Throw rethrows the exception unchanged. The Using blocks
                    ' still dispose the command and the uncommitted transaction.
                    Try
                        command.ExecuteNonQuery()
                    Catch ex As SQLiteException
                        Throw
                    End Try

                    ' Read the new row id straight after the insert, before any other statement
                    ' runs on this connection, because a later insert would replace
                    ' LastInsertRowId. The priority step and the artifact-type rows below are all
                    ' keyed on this id.
                    Me._position = Me._connection.LastInsertRowId
                    command.Parameters.Clear()

                    ' A priority of 0 runs one more statement keyed on the new row id, inside the
                    ' same transaction, so the job is never committed without it.
                    If job.GetPriority() = 0 Then
                        command.CommandText = StringResources2.GetString(-1982326117)
                        command.Parameters.AddWithValue(StringResources2.GetString(-1982326035), Me._position)
                        command.ExecuteNonQuery()
                        command.Parameters.Clear()
                    End If

                    command.CommandText = StringResources2.GetString(-1982326245)
                    ' One parameter object is reused for every entry, and only its Value changes.
                    ' When the list is empty, no artifact rows are written.
                    Dim typeParameter As SQLiteParameter = New SQLiteParameter(StringResources2.GetString(-1982328548))
                    command.Parameters.Add(typeParameter)
                    command.Parameters.AddWithValue(StringResources2.GetString(-1982326035), Me._position)

                    For Each item As BrowserArtifactType In job.GetResultEntries()
                        typeParameter.Value = item
                        command.ExecuteNonQuery()
                    Next

                    command.Parameters.Clear()
                End Using

                ' Commit comes only after every statement succeeds. An exception leaves the Using
                ' block with the transaction uncommitted, and disposing it rolls back, so a job
                ' row is never kept without its artifact-type rows.
                transaction.Commit()
            End Using
        Catch ex As SQLiteException
            Throw
        End Try
    End Sub

    Public Overrides Sub Rollback()
        ' Begins a transaction and keeps it in _transaction across calls rather than in a Using
        ' block. It stays open until Initialize or ReleaseResources commits it.
        Me._transaction = Me._connection.BeginTransaction()
    End Sub

    Public Overrides Sub Open()
        ' Resets only the path and the position. The connection is left as it is.
        Me._databasePath = Nothing
        Me._position = 0
    End Sub

    ''' <summary>
    ''' Throws NullReferenceException when no connection exists, for example after Clear or Dispose
    ''' has already run.
    ''' </summary>
    Public Overrides Sub Clear()
        Me._connection.Close()
        Me._connection.Dispose()
        Me._connection = Nothing
    End Sub

    ''' <summary>
    ''' Commits the transaction begun by Rollback. When none is pending, it does nothing.
    ''' </summary>
    Public Overrides Sub Initialize()
        If Me._transaction IsNot Nothing Then
            Me._transaction.Commit()
            Me._transaction.Dispose()
            Me._transaction = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection through Close and then builds the schema. On any failure, Clear
    ''' disposes the connection and Open resets the path to Nothing and the position to 0 before the
    ''' exception is rethrown. After a failure the instance therefore has to be given a path again.
    ''' </summary>
    Public Overrides Sub ReadWriteSettings()
        Try
            Close()
            SetUpDatabase()
        Catch ex As SQLiteException
            ' Close assigns _connection before it opens it, so there is a connection to dispose
            ' here even when opening failed.
            Clear()
            Open()
            Throw
        Catch ex As Exception
            Clear()
            Open()
            Throw
        End Try
    End Sub

    Public Overrides Sub Delete(id As Long)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982326168)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                ' Reuses the id parameter that is still bound. Both statements commit together or
                ' not at all.
                command.CommandText = StringResources2.GetString(-1982325826)
                command.ExecuteNonQuery()
                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Function Find(id As Long) As JobContext
        Dim result As JobContext = Nothing

        Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
            command.CommandText = StringResources2.GetString(-1982325768)
            command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)

            Try
                Using dataReader As SQLiteDataReader = command.ExecuteReader()
                    ' Only the first matching row is read. When there is no row, the method
                    ' returns Nothing.
                    If dataReader.HasRows Then
                        dataReader.Read()
                        Dim job As JobContext = New JobContext()
                        ' The row id is stored through SetDuration. GetArtifactTypes below is
                        ' looked up by GetDuration. A NULL in any numeric column makes CLng or
                        ' CInt throw InvalidCastException.
                        job.SetDuration(CLng(dataReader(StringResources2.GetString(-1982325995))))
                        ' A NULL text column becomes an empty string through ToString.
                        job.SetHostName(dataReader(StringResources2.GetString(-1982326001)).ToString())
                        job.SetPriority(CInt(dataReader(StringResources2.GetString(-1982325957))))
                        job.SetState(CType(CInt(dataReader(StringResources2.GetString(-1982325976))), JobStatus))
                        job.SetSourceFileName(dataReader(StringResources2.GetString(-1982325927)).ToString())
                        job.SetSourceType(CType(CInt(dataReader(StringResources2.GetString(-1982325932))), SourceType))
                        job.SetSourceRoot(dataReader(StringResources2.GetString(-1982325945)).ToString())
                        job.SetLogPath(dataReader(StringResources2.GetString(-1982325912)).ToString())
                        job.SetTempPath(dataReader(StringResources2.GetString(-1982326628)).ToString())
                        job.SetJobName(dataReader(StringResources2.GetString(-1982326652)).ToString())
                        job.SetFileSize(CLng(dataReader(StringResources2.GetString(-1982326604))))
                        job.SetErrorMessage(dataReader(StringResources2.GetString(-1982326567)).ToString())
                        job.SetRetryCount(CInt(dataReader(StringResources2.GetString(-1982326571))))
                        job.SetMaxRetries(CInt(dataReader(StringResources2.GetString(-1982326591))))
                        ' Runs one extra query per job while this reader is still open.
                        job.SetResultEntries(GetArtifactTypes(job.GetDuration()))
                        result = job
                    End If
                End Using
            Catch ex As SQLiteException
                Throw
            End Try

            command.Parameters.Clear()
        End Using

        Return result
    End Function

    Public Overrides Function GetAll() As List(Of JobContext)
        Dim job As JobContext
        Dim list = New List(Of JobContext)()

        Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
            command.CommandText = StringResources2.GetString(-1982326543)

            Try
                Using dataReader As SQLiteDataReader = command.ExecuteReader()
                    If dataReader.HasRows Then
                        While dataReader.Read()
                            job = New JobContext()
                            job.SetDuration(CLng(dataReader(StringResources2.GetString(-1982325995))))
                            job.SetHostName(dataReader(StringResources2.GetString(-1982326001)).ToString())
                            job.SetPriority(CInt(dataReader(StringResources2.GetString(-1982325957))))
                            job.SetState(CType(CInt(dataReader(StringResources2.GetString(-1982325976))), JobStatus))
                            job.SetSourceFileName(dataReader(StringResources2.GetString(-1982325927)).ToString())
                            job.SetSourceType(CType(CInt(dataReader(StringResources2.GetString(-1982325932))), SourceType))
                            job.SetSourceRoot(dataReader(StringResources2.GetString(-1982325945)).ToString())
                            job.SetLogPath(dataReader(StringResources2.GetString(-1982325912)).ToString())
                            job.SetTempPath(dataReader(StringResources2.GetString(-1982326628)).ToString())
                            job.SetJobName(dataReader(StringResources2.GetString(-1982326652)).ToString())
                            job.SetFileSize(CLng(dataReader(StringResources2.GetString(-1982326604))))
                            job.SetErrorMessage(dataReader(StringResources2.GetString(-1982326567)).ToString())
                            job.SetRetryCount(CInt(dataReader(StringResources2.GetString(-1982326571))))
                            job.SetMaxRetries(CInt(dataReader(StringResources2.GetString(-1982326591))))
                            ' Runs one extra query per row, so listing N jobs takes N + 1 queries.
                            job.SetResultEntries(GetArtifactTypes(job.GetDuration()))
                            list.Add(job)
                        End While
                    End If
                End Using
            Catch ex As SQLiteException
                Throw
            End Try
        End Using

        Return list
    End Function

    Public Overrides Function HasData() As Boolean
        Dim text As String
        Dim foundFirst As Boolean = False
        Dim foundSecond As Boolean = False
        Dim foundThird As Boolean = False

        ' Returns True only when all three expected names appear among the rows. Order and
        ' repeated rows do not matter, and an empty result gives False.
        Using command As SQLiteCommand = New SQLiteCommand(StringResources2.GetString(-1982326769), Me._connection)
            Try
                Using dataReader As SQLiteDataReader = command.ExecuteReader()
                    While dataReader.Read()
                        text = dataReader(StringResources2.GetString(-1982323868)).ToString()
                        If Not text = StringResources2.GetString(-1982326707) Then
                            If Not text = StringResources2.GetString(-1982326713) Then
                                If text = StringResources2.GetString(-1982326675) Then
                                    foundThird = True
                                End If
                            Else
                                foundSecond = True
                            End If
                        Else
                            foundFirst = True
                        End If
                    End While
                End Using
            Catch ex As SQLiteException
                Throw
            End Try
        End Using

        Return foundFirst And foundSecond And foundThird
    End Function

    Public Overrides Sub Close()
        ' Each call replaces _connection with a new connection built from the current path.
        Me._connection = New SQLiteConnection(StringResources2.GetString(-1982326381) & Me._databasePath & StringResources2.GetString(-1982326396), True)

        Try
            Me._connection.Open()
        Catch ex As SQLiteException
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Runs a single statement that takes only the status parameter.
    ''' </summary>
    Public Overrides Sub Add(status As JobStatus)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982326356)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325445), status)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub DeleteRange(ids As List(Of Long))
        Dim priorityParameter As SQLiteParameter

        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                ' This is the same statement that SetProgress runs for a single id.
                command.CommandText = StringResources2.GetString(-1982326280)
                Dim idParameter As SQLiteParameter = New SQLiteParameter(StringResources2.GetString(-1982325883))
                priorityParameter = New SQLiteParameter(StringResources2.GetString(-1982325493))
                command.Parameters.Add(idParameter)
                command.Parameters.Add(priorityParameter)
                ' Gives the ids consecutive priorities in list order, starting at _formatVersion.
                ' For example, with _formatVersion = 1 and ids [7, 3, 9], job 7 gets 1, job 3 gets
                ' 2 and job 9 gets 3. A repeated id keeps its last priority. An empty list commits
                ' a transaction that changes nothing.
                Dim priority As Integer = Me._formatVersion

                For Each item As Long In ids
                    idParameter.Value = item
                    priorityParameter.Value = priority

                    Try
                        command.ExecuteNonQuery()
                    Catch ex As SQLiteException
                        Throw
                    End Try

                    priority += 1
                Next

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub SetProgress(id As Long, priority As Integer)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982326280)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325493), priority)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub Update(job As JobContext)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982326471)
                ' The row is matched on GetDuration, which holds the job's row id as Find and
                ' GetAll set it.
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), job.GetDuration())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325476), job.GetHostName())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325493), job.GetPriority())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325445), job.GetState())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325461), job.GetSourceFileName())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325415), job.GetSourceRoot())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325427), job.GetLogPath())
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325392), job.GetTempPath())

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
                ' Runs before the artifact types are inserted again. The stored set is replaced by
                ' GetResultEntries, never merged with it.
                command.CommandText = StringResources2.GetString(-1982331164)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), job.GetDuration())
                command.ExecuteNonQuery()
                command.Parameters.Clear()
                command.CommandText = StringResources2.GetString(-1982326245)
                Dim typeParameter As SQLiteParameter = New SQLiteParameter(StringResources2.GetString(-1982328548))
                command.Parameters.Add(typeParameter)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982326035), job.GetDuration())

                For Each item As BrowserArtifactType In job.GetResultEntries()
                    typeParameter.Value = item
                    command.ExecuteNonQuery()
                Next

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub AddHistoryEntry(id As Long, relatedId As Long, text As String, firstValue As Integer, secondValue As Integer)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982331348)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982330963), relatedId)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982330927), text)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982330932), firstValue)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982330885), secondValue)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub SetText(id As Long, text As String)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982330902)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982331091), text)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub SetNumber(id As Long, number As Integer)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982331044)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982331759), number)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Public Overrides Sub UpdateStatus(id As Long, status As JobStatus)
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                command.CommandText = StringResources2.GetString(-1982331773)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), id)
                command.Parameters.AddWithValue(StringResources2.GetString(-1982325445), status)

                Try
                    command.ExecuteNonQuery()
                Catch ex As SQLiteException
                    Throw
                End Try

                command.Parameters.Clear()
            End Using

            transaction.Commit()
        End Using
    End Sub

    Private Sub ExecuteSetupStep4(command As SQLiteCommand)
        command.CommandText = StringResources2.GetString(-1982331712)
        Dim count As Integer = command.ExecuteNonQuery()
    End Sub

    Private Sub ExecuteSetupStep3(command As SQLiteCommand)
        command.CommandText = StringResources2.GetString(-1982331478)
        Dim count As Integer = command.ExecuteNonQuery()
    End Sub

    Private Sub ExecuteSetupStep1(command As SQLiteCommand)
        command.CommandText = StringResources2.GetString(-1982332216)
        Dim count As Integer = command.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' The four steps share one command and one transaction and run in this fixed order. If any
    ''' step throws, none of the schema or version rows is committed.
    ''' </summary>
    Private Sub SetUpDatabase()
        Using transaction As SQLiteTransaction = Me._connection.BeginTransaction()
            Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
                ExecuteSetupStep1(command)
                WriteVersionInfo(command)
                ExecuteSetupStep3(command)
                ExecuteSetupStep4(command)
            End Using

            transaction.Commit()
        End Using
    End Sub

    Private Function GetArtifactTypes(jobId As Long) As List(Of BrowserArtifactType)
        Dim list = New List(Of BrowserArtifactType)()

        Using command As SQLiteCommand = New SQLiteCommand(Me._connection)
            command.CommandText = StringResources2.GetString(-1982332412)
            command.Parameters.AddWithValue(StringResources2.GetString(-1982325883), jobId)

            Try
                Using dataReader As SQLiteDataReader = command.ExecuteReader()
                    If dataReader.HasRows Then
                        While dataReader.Read()
                            ' CType to an enum does not check the value, so an integer outside
                            ' BrowserArtifactType is returned as it is.
                            list.Add(CType(CInt(dataReader(0)), BrowserArtifactType))
                        End While
                    End If
                End Using
            Catch ex As SQLiteException
                Throw
            End Try

            command.Parameters.Clear()
        End Using

        Return list
    End Function

    Private Sub WriteVersionInfo(command As SQLiteCommand)
        command.CommandText = StringResources2.GetString(-1982332299)
        command.Parameters.Add(New SQLiteParameter(StringResources2.GetString(-1982331986)))
        command.Parameters.Add(New SQLiteParameter(StringResources2.GetString(-1982331941)))
        ' Runs the same statement twice. The first row stores GetTag with GetSchemaVersion, and
        ' the second stores GetDescription with GetVersion.
        command.Parameters(StringResources2.GetString(-1982331986)).Value = GetTag().ToString()
        Dim valueParameter As SQLiteParameter = command.Parameters(StringResources2.GetString(-1982331941))
        Dim schemaVersion As Integer = GetSchemaVersion()
        valueParameter.Value = schemaVersion.ToString()
        command.ExecuteNonQuery()
        command.Parameters(StringResources2.GetString(-1982331986)).Value = GetDescription().ToString()
        command.Parameters(StringResources2.GetString(-1982331941)).Value = GetVersion().ToString()
        command.ExecuteNonQuery()
        ' Clears the parameters so the shared command reaches the next setup step without any left
        ' over.
        command.Parameters.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.ReleaseResources(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub ReleaseResources(disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                ' A pending transaction from Rollback is committed on dispose, not rolled back,
                ' and only while a connection still exists.
                If Me._transaction IsNot Nothing AndAlso Me._connection IsNot Nothing Then
                    Me._transaction.Commit()
                    Me._transaction.Dispose()
                    Me._transaction = Nothing
                End If

                If Me._connection IsNot Nothing Then
                    If Me._connection.State <> ConnectionState.Closed Then
                        Me._connection.Close()
                    End If

                    Me._connection.Dispose()
                    Me._connection = Nothing
                End If
            End If
        End If

        ' Set whether or not disposing is True, so later calls release nothing.
        Me._disposed = True
    End Sub
End Class
