Imports System.Text
Imports System.Data.SQLite

''' <summary>
''' Keeps artifact entries in a SQLite file. Initialize must run first, because every command here
''' uses _connection.
''' </summary>
Friend NotInheritable Class ManagedDatabaseReader
	Implements IDisposable

	' Declaraciones Locales
	Private _insertCommand As SQLiteCommand
	Private _connection As SQLiteConnection

	Private _databasePath As String = String.Empty
	Private _lastRowId As Long = -1

	Private _currentRecord As ArtifactDescriptor
	Private _readCommand As SQLiteCommand
	Private _reader As SQLiteDataReader

	Private _transaction As SQLiteTransaction
	Private _disposed As Boolean

	' Inicialización
	Public Sub New(databasePath As String)
		MyBase.New()

		_databasePath = databasePath

		Initialize()
		BeginTransaction()

	End Sub

	Public Function ReadCount() As Integer
		Return QueryCount()
	End Function

	''' <summary>
	''' The number of hits stored so far.
	''' </summary>
	Public Function GetCurrentIndex() As Integer
		Return QueryCount()
	End Function

	''' <summary>
	''' Returns the timestamp of the row ReadRecord will return next, because _currentRecord holds
	''' the read-ahead row. It returns 0 before reading starts and after the last row.
	''' </summary>
	Public Function ReadOffset() As Long
		If _currentRecord IsNot Nothing Then
			Return _currentRecord.GetTimestamp()
		Else
			Return 0
		End If
	End Function

	''' <summary>
	''' A row counts as created only if LastInsertRowId changed. If the statement inserts nothing
	''' the id stays the same, for example 5 then 5 again, and False is returned. The first call
	''' always differs from -1.
	''' </summary>
	Public Function AddRecord(record As ArtifactDescriptor) As Boolean

		' Variables locales
		Dim created As Boolean = False

		' Comprobamos que se han inicializado los objetos de datos
		If _insertCommand Is Nothing Then PrepareInsertCommand()

		' Establecemos los parámetros del comando de inserción
		_insertCommand.Parameters(StringResources2.GetString(-1982328338)).Value = record.GetTimestamp()
		_insertCommand.Parameters(StringResources2.GetString(-1982328548)).Value = record.GetArtifactKind()
		_insertCommand.Parameters(StringResources2.GetString(-1982328520)).Value = record.GetVersion()

		' Ejecutamos el comando para crear el registro
		_insertCommand.ExecuteNonQuery()

		' Si el comando ha creado un nuevo registro, 
		' lastInsertRowId devuelve el identificador de este 
		If _connection.LastInsertRowId <> _lastRowId Then
			_lastRowId = _connection.LastInsertRowId
			created = True
		End If

		Return created

	End Function

	''' <summary>
	''' The transaction stays open until Finish or Dispose commits it.
	''' </summary>
	Public Sub BeginTransaction()

		' Iniciamos la transacción
		_transaction = _connection.BeginTransaction()

	End Sub

	''' <summary>
	''' Ends the search: the insert command is released and the hits stored so far are committed.
	''' </summary>
	Public Sub Finish()

		If _insertCommand IsNot Nothing Then ReleaseInsertCommand()

		If _transaction IsNot Nothing Then
			_transaction.Commit()
			_transaction.Dispose()
			_transaction = Nothing
		End If

	End Sub

	''' <summary>
	''' The next AddRecord call rebuilds and re-prepares the command.
	''' </summary>
	Public Sub ReleaseInsertCommand()

		' Limpiamos los parámetros
		_insertCommand.Parameters.Clear()

		' Destruimos el comando
		_insertCommand.Dispose()
		_insertCommand = Nothing

	End Sub

	Public Sub Close()

		' Liberamos los recursos asociados con el cursor de lectura
		ReleaseReader()

		' Cerramos la base de datos
		If _connection IsNot Nothing Then
			_connection.Close()
			_connection.Dispose()
			_connection = Nothing
		End If
	End Sub

	''' <summary>
	''' On failure the connection is closed and the path set to Nothing, and the original exception
	''' is kept as the inner exception.
	''' </summary>
	Public Sub Initialize()

		Try

			OpenConnection()
			CreateSchema()

		Catch ex As Exception

			' Liberamos los recursos asociados con el cursor de lectura y cerramos la base de datos
			Close()

			ClearDatabasePath()

			Throw New DatabaseException(StringResources2.GetString(-1982328498), ex)

		End Try

	End Sub

	''' <summary>
	''' Reads one row ahead. The first call opens the reader, reads two rows, returns the first and
	''' holds the second. Later calls return the held row and fetch the next one. Nothing marks the
	''' end.
	''' </summary>
	Public Function ReadRecord() As ArtifactDescriptor

		' Obtenemos el registro leido de la base de datos si lo hay
		If _reader Is Nothing Then

			' Iniciamos la lecutra de los datos
			OpenReader()

			' Recuperamos el siguiente dato disponible
			Dim record As ArtifactDescriptor = ReadRow()

			' Reproducimos el proceso de lectura para obtener realmente el siguiente dato
			_currentRecord = ReadRow()

			' Devolvemos el resultado de la primera lectura
			Return record
		Else

			' Obtenemos el dato leido
			Dim record As ArtifactDescriptor = _currentRecord

			' Obtenemos el siguiente dato
			_currentRecord = ReadRow()

			' Devolvemos el dato disponible
			Return record
		End If

	End Function

	Public Sub OpenConnection()

		' Creamos el componente que nos proporciona acceso a la base de datos
		Dim sqliteConnStringBuild As New SQLiteConnectionStringBuilder() With {
		.DataSource = _databasePath,
		.ReadOnly = False
	}

		_connection = New SQLiteConnection(sqliteConnStringBuild.ConnectionString, True)

		' Abrimos la base de datos
		Try
			_connection.Open()

		Catch ex1 As SQLiteException

			Throw New DatabaseException(StringResources2.GetString(-1982325104), ex1)

		End Try

	End Sub

	Public Sub PrepareInsertCommand()

		_insertCommand = New SQLiteCommand(_connection)
		_insertCommand.CommandText = StringResources2.GetString(-1982325085)

		_insertCommand.Parameters.Add(New SQLiteParameter(StringResources2.GetString(-1982328338), DbType.Int64))
		_insertCommand.Parameters.Add(New SQLiteParameter(StringResources2.GetString(-1982328548), DbType.Int32))
		_insertCommand.Parameters.Add(New SQLiteParameter(StringResources2.GetString(-1982328520), DbType.Int64))

		_insertCommand.Prepare()

	End Sub

	''' <summary>
	''' Initialize does not call this; it runs its two statements outside CreateSchema.
	''' </summary>
	Public Sub CreateTables()

		Try

			Using cmdIndx As SQLiteCommand = New SQLiteCommand(StringResources2.GetString(-1982325193), _connection)
				cmdIndx.ExecuteNonQuery()
			End Using

			Using cmdIndx As SQLiteCommand = New SQLiteCommand(StringResources2.GetString(-1982325172), _connection)
				cmdIndx.ExecuteNonQuery()
			End Using

		Catch ex As Exception

			Throw New DatabaseException(StringResources2.GetString(-1982325123), ex)

		End Try

	End Sub

	Private Sub ClearDatabasePath()

		' Destruimos el nombre de la base de datos
		_databasePath = Nothing

	End Sub

	Private Sub ReleaseReader()

		If _reader IsNot Nothing Then

			If Not _reader.IsClosed Then _reader.Close()
			_reader.Dispose()
			_reader = Nothing

		End If

		If _readCommand IsNot Nothing Then
			If _readCommand.Parameters.Count > 0 Then _readCommand.Parameters.Clear()
			_readCommand.Dispose()
			_readCommand = Nothing
		End If

	End Sub

	Private Sub ExecuteSchemaCommand(cmd As SQLiteCommand)

		' The statement is the five fragments concatenated in this order, with no separators
		' added.
		Dim sql As StringBuilder = New StringBuilder(StringResources2.GetString(-1982324862))
		sql.Append(StringResources2.GetString(-1982324783))
		sql.Append(StringResources2.GetString(-1982324751))
		sql.Append(StringResources2.GetString(-1982324977))
		sql.Append(StringResources2.GetString(-1982324945))

		cmd.CommandText = sql.ToString()
		cmd.ExecuteNonQuery()

	End Sub

	''' <summary>
	''' The schema statement runs in its own transaction and commits at once. If it throws,
	''' disposing the transaction without a commit rolls it back.
	''' </summary>
	Private Sub CreateSchema()

		Using sqliteTXN As SQLiteTransaction = _connection.BeginTransaction()

			Using cmd As SQLiteCommand = New SQLiteCommand(_connection)
				ExecuteSchemaCommand(cmd)
			End Using

			sqliteTXN.Commit()

		End Using

	End Sub

	''' <summary>
	''' Values are cast directly, so a NULL in any of the three columns makes CType from DBNull
	''' throw InvalidCastException.
	''' </summary>
	Private Function ReadRow() As ArtifactDescriptor

		Dim record As ArtifactDescriptor

		If Not _reader.Read Then

			' No hay más registros
			record = Nothing

		Else

			' Recuperamos la información que nos interesa del registro
			record = New ArtifactDescriptor

			record.SetTimestamp(CType(_reader(StringResources2.GetString(-1982324894)), Long))
			record.SetArtifactKind(CType(_reader(StringResources2.GetString(-1982325615)), BrowserArtifactType))
			record.SetVersion(CType(_reader(StringResources2.GetString(-1982325574)), Integer))

		End If

		Return record

	End Function

	Private Function QueryCount() As Integer

		Dim cmdCount = New SQLiteCommand(StringResources2.GetString(-1982325591), _connection)

		Dim numTablas As Integer

		Try
			' CType throws OverflowException for an Int64 result above Integer.MaxValue.
			numTablas = CType(cmdCount.ExecuteScalar, Integer)
		Finally
			cmdCount.Dispose()
		End Try

		Return numTablas

	End Function

	Private Sub OpenReader()

		' Preparamos los objetos de datos para la lectura de la información
		_readCommand = New SQLiteCommand(StringResources2.GetString(-1982325565), _connection)
		_reader = _readCommand.ExecuteReader()

	End Sub

	Private Sub ExecuteCleanupCommand()

		Dim cmdDsp As New SQLiteCommand(StringResources2.GetString(-1982325743), _connection)

		Try
			cmdDsp.ExecuteNonQuery()
		Finally
			cmdDsp.Dispose()
		End Try

	End Sub

	''' <summary>
	''' Release order matters: readers and commands go first, the pending transaction is committed
	''' while the connection is still open, and only then is the connection closed. Disposing
	''' therefore keeps inserted rows.
	''' </summary>
	Protected Sub DisposeCore(disposing As Boolean)
		If Not _disposed Then
			If disposing Then
				If _reader IsNot Nothing Then
					If Not _reader.IsClosed Then _reader.Close()
					_reader.Dispose()
					_reader = Nothing
				End If
				If _readCommand IsNot Nothing Then
					If _readCommand.Parameters.Count > 0 Then _readCommand.Parameters.Clear()
					_readCommand.Dispose()
					_readCommand = Nothing
				End If
				If _insertCommand IsNot Nothing Then
					If _insertCommand.Parameters.Count > 0 Then _insertCommand.Parameters.Clear()
					_insertCommand.Dispose()
					_insertCommand = Nothing
				End If
				If _transaction IsNot Nothing AndAlso _connection IsNot Nothing Then
					_transaction.Commit()
					_transaction.Dispose()
					_transaction = Nothing
				End If
				If _connection IsNot Nothing Then
					If _connection.State <> ConnectionState.Closed Then _connection.Close()
					_connection.Dispose()
					_connection = Nothing
				End If
			End If
		End If
		_disposed = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		DisposeCore(True)
		GC.SuppressFinalize(Me)
	End Sub
End Class
