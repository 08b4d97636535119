Imports System.IO
Imports RENLAVO.Sources
Imports RENLAVO.Sources.Streams

''' <summary>
''' Walks the section chain of a segmented image from the first segment file into each following
''' one. Failures are never thrown to the caller; they are stored for GetErrorMessage and
''' GetErrorDetail.
''' </summary>
Friend NotInheritable Class EvfImageReader
	Implements IDisposable

	' Variables locales
	Private _currentPath As String = String.Empty
	Private _errorMessage As String = String.Empty
	Private _imagePath As String = String.Empty
	Private _errorDetail As String = String.Empty
	Private _disposed As Boolean

	Public Sub New(imagePath As String)
		MyBase.New()
		_imagePath = imagePath
	End Sub

	Public Function GetErrorMessage() As String
		Return _errorMessage
	End Function
	Public Function GetErrorDetail() As String
		Return _errorDetail
	End Function

	''' <summary>
	''' Returns True only when a "done" section is reached. On any other stop it returns False with
	''' a message naming the file being read at that moment.
	''' </summary>
	Public Function ScanSections() As Boolean

		' Variables locales
		Dim reader As BinaryReader
		Dim section As RENLAVO.Utilities.DiscUtils.EvfStream.EvfSection = New RENLAVO.Utilities.DiscUtils.EvfStream.EvfSection()
		Dim imageKind As ImageType = ImageType.Unknown
		Dim position As Long = 0
		Dim fileLength As Long = 0

		_currentPath = _imagePath
		Dim baseName As String = Path.GetFileNameWithoutExtension(_currentPath)
		Dim folder As String = Path.GetDirectoryName(_currentPath)
		Dim extension As String = Path.GetExtension(_currentPath).ToLowerInvariant()

		' The image kind is used only to build the next segment's extension. An extension matching
		' none of the cases leaves it Unknown.
		Select Case extension
			Case StringResources2.GetString(-1982302574)
				imageKind = ImageType.EnCase
			Case StringResources2.GetString(-1982302577)
				imageKind = ImageType.SMART
			Case StringResources2.GetString(-1982302536)
				imageKind = ImageType.LinEn
		End Select

		Dim segmentNumber As Integer = 0

		' Abrimos el fichero para leer
		Try
			reader = New BinaryReader(New FileStream(_currentPath, FileMode.Open, FileAccess.Read, FileShare.Read))
		Catch fn As FileNotFoundException
			_errorMessage = fn.Message
			_errorDetail = ResourceStrings4.GetResourceText08()
			Return False
		Catch ex As Exception
			_errorMessage = ex.Message
			_errorDetail = ResourceStrings4.GetResourceText21()
			Return False
		End Try

		' Obtenemos el tamaño del fichero
		fileLength = reader.BaseStream.Length

		' Leemos el fichero y analizamos su cabecera
		Dim sectionType As RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType = RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType.Unknown
		' The loop ends on a "done" section, or when the next offset reaches or passes the end of
		' the current file. Setting NextOffset to 0 after switching files keeps that second test
		' false for the new file.
		Do

			' Intentamos leer la primera seccion del fichero
			position = reader.BaseStream.Position
			' Position 0 means a freshly opened segment. Its header must be read before any
			' section, and it gives the segment number used to name the next file.
			If position = 0 Then

				' Intentamos leer la cabecera del fichero, que contiene el número de segmento
				Try
					segmentNumber = ReadFileHeader(reader)
				Catch ex As Exception
					reader.Dispose()
					_errorMessage = ex.Message
					_errorDetail = ResourceStrings4.GetResourceText11()
					Return False
				End Try
			ElseIf position <> section.NextOffset Then

				' Vamos a la siguiente sección
				reader.BaseStream.Seek(section.NextOffset, SeekOrigin.Begin)
			End If

			' Intentamos leer una sección del fichero
			Try
				section = ReadSection(reader)
			Catch iie As InvalidImageException
				reader.Dispose()
				_errorMessage = iie.Message
				_errorDetail = ResourceStrings4.GetResourceText11()
				Return False
			Catch ex As Exception
				reader.Dispose()
				_errorMessage = ex.Message
				_errorDetail = ResourceStrings4.GetResourceText11()
				Return False
			End Try

			' Analizamos el nombre de la sección
			sectionType = RENLAVO.Utilities.DiscUtils.EvfStream.GetEvfSectionType(section.Name)

			' Next ends this segment, and the walk moves to the file named from segmentNumber +
			' 1. For example, segment 1 continues in the file whose extension is built for 2.
			If sectionType = RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType.Next Then

				' Cerramos el flujo del fichero
				reader.Close()

				' Formamos la ruta del siguiente fichero
				_currentPath = Path.Combine(folder, baseName & ExtensionHelper.GetFileExtension(segmentNumber + 1, imageKind))

				' Abrimos el siguiente fichero y leemos la siguiente sección
				Try
					reader = New BinaryReader(New FileStream(_currentPath, FileMode.Open, FileAccess.Read, FileShare.Read))

					' Obtenemos el tamaño del fichero
					fileLength = reader.BaseStream.Length
				Catch fn As FileNotFoundException
					_errorMessage = fn.Message
					_errorDetail = ResourceStrings4.GetResourceText08()
					Return False
				Catch ex As Exception
					_errorMessage = ex.Message
					_errorDetail = ResourceStrings4.GetResourceText21()
					Return False
				End Try

				' Establecemos a cero el valor que indica la posición de la siguiente sección
				' para que el bucle continue con el siguiente fichero de imagen
				section.NextOffset = 0
			End If

		Loop Until sectionType = RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType.Done OrElse section.NextOffset >= fileLength

		reader.Dispose()

		' Error_2 gets its own message. Any other stop short of "done" means the chain ran past
		' the end of a file without finishing.
		If sectionType = RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType.Error2 Then
			_errorMessage = String.Format(ResourceStrings4.GetResourceText13(), _currentPath)
			_errorDetail = ResourceStrings4.GetResourceText14()
			Return False
		ElseIf sectionType <> RENLAVO.Utilities.DiscUtils.EvfStream.EvfSectionType.Done Then
			_errorMessage = String.Format(ResourceStrings4.GetResourceText10(), _currentPath)
			_errorDetail = ResourceStrings4.GetResourceText11()
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' Checks the path, a non-zero length and the first 8-byte signature only; sections are not
	''' read here.
	''' </summary>
	Public Function Validate() As Boolean
		' Comprueba que el fichero de imagen es del tipo esperado
		' Comprobamos que la ruta exista
		If String.IsNullOrEmpty(_imagePath) Then
			_errorMessage = String.Format(ResourceStrings4.GetResourceText16(), _imagePath)
			_errorDetail = ResourceStrings4.GetResourceText17()
			Return False
		ElseIf Not File.Exists(_imagePath) Then
			_errorMessage = String.Format(ResourceStrings4.GetResourceText04(), _imagePath)
			_errorDetail = ResourceStrings4.GetResourceText05()
			Return False
		End If

		' Comprobamos que la cabecera existe
		Try
			Dim reader As BinaryReader = New BinaryReader(New FileStream(_imagePath, FileMode.Open, FileAccess.Read, FileShare.Read))
			Try
				If reader.BaseStream.Length = 0 Then
					_errorMessage = ResourceStrings4.GetResourceText18()
					_errorDetail = ResourceStrings4.GetResourceText19()
					Return False
				Else
					Dim signature As Long = reader.ReadInt64()
					Select Case signature
						' The empty case accepts either signature and falls through to success.
						Case 71787170167674437L, 71787170167674444L
						Case Else
							_errorMessage = String.Format(ResourceStrings4.GetResourceText10(), _imagePath)
							_errorDetail = ResourceStrings4.GetResourceText11()
							Return False
					End Select
				End If
			Finally
				reader.Dispose()
			End Try
		Catch ex As Exception
			_errorMessage = ex.Message
			_errorDetail = ResourceStrings4.GetResourceText21()
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Descriptor layout: a 16-byte name padded with NULs, an 8-byte next offset, an 8-byte length,
	''' then 44 bytes skipped, so 16+8+8+44 = 76 bytes in all.
	''' </summary>
	Private Function ReadSection(reader As BinaryReader) As RENLAVO.Utilities.DiscUtils.EvfStream.EvfSection
		Dim section As RENLAVO.Utilities.DiscUtils.EvfStream.EvfSection = New RENLAVO.Utilities.DiscUtils.EvfStream.EvfSection()
		Dim sectionName As String = New String(reader.ReadChars(16))
		If Not String.IsNullOrEmpty(sectionName) Then
			section.Name = sectionName.TrimEnd(Convert.ToChar(0)).ToLowerInvariant()
		End If
		section.NextOffset = reader.ReadInt64()
		section.Length = reader.ReadInt64()
		' A length equal to the 76-byte descriptor, or zero, is accepted only for the two names
		' compared here.
		If section.Length = 76 OrElse section.Length = 0 Then
			If section.Name <> StringResources2.GetString(-1982302539) AndAlso section.Name <> StringResources2.GetString(-1982302546) Then
				Throw New InvalidImageException(_currentPath)
			End If
		End If
		' A zero next offset is rejected because ScanSections would seek back to 0 and read the
		' file header again.
		If String.IsNullOrEmpty(section.Name) OrElse section.NextOffset = 0 Then
			Throw New InvalidImageException(_currentPath)
		End If
		reader.BaseStream.Seek(44, SeekOrigin.Current)
		Return section
	End Function

	''' <summary>
	''' The header is an 8-byte signature, 1 byte, a 2-byte segment number and 2 more bytes, 13
	''' bytes in all, which leaves the stream at the first section.
	''' </summary>
	Private Function ReadFileHeader(reader As BinaryReader) As UShort
		Dim signature As Long = reader.ReadInt64()

		Select Case signature
			Case 71787170167674437L, 71787170167674444L
			Case Else
				Throw New Exception(String.Format(ResourceStrings4.GetResourceText10(), _currentPath))
		End Select

		' Leemos el siguiente byte
		reader.ReadByte()
		' Leemos los dos siguientes bytes, el número de segmento
		Dim segment As UShort = reader.ReadUInt16()
		' Leemos los dos siguientes bytes
		reader.ReadUInt16()

		Return segment
	End Function

	Public Sub Dispose() Implements IDisposable.Dispose
		DisposeCore(True)
		GC.SuppressFinalize(Me)
	End Sub
	''' <summary>
	''' Only sets the flag, since this class keeps no open stream between calls.
	''' </summary>
	Protected Sub DisposeCore(disposing As Boolean)
		_disposed = True
	End Sub

End Class
