Imports System.IO
Imports RENLAVO.Utilities.Extensions

Partial Friend NotInheritable Class BinaryRecordWriter
    Implements IDisposable
    Private ReadOnly _Reader As BinaryReader
    Private ReadOnly _SourceType As RENLAVO.Sources.SourceType
    Private _LobReader As SourceInfoBuilder
    Private _FirstWrite As Boolean
    Private ReadOnly _RecordSignature As Byte()
    Private _FileHack As Integer
    Private _BytesWritten As Integer
    Private _CurrentWriteIndex As Long
    Private ReadOnly _crypto As AesCipher
    Private _absoluteFilePath As String
    Private ReadOnly _directoryPath As String
    Private ReadOnly InvariantRecordIndexSignature As Byte()
    Private ReadOnly _offset As Long
    Private ReadOnly _RecordCountSignature As Char()
    Private disposedValue As Boolean

    ''' <summary>
    ''' Creates or truncates the temp file and writes its header. The header holds the signature, a
    ''' Short schema version of 9, the encrypted flag, the Int32 file index, then either an Int32
    ''' length plus the encrypted index blob, or a 0 length.
    ''' </summary>
    Private Sub StartWrite()
        Try
            If Not Directory.Exists(_directoryPath) Then

                Directory.CreateDirectory(_directoryPath)

            End If
            ' FileMode.Create overwrites any file already at this path.
            Dim writer As New BinaryWriter(New FileStream(_absoluteFilePath, FileMode.Create, FileAccess.Write, FileShare.Write))
            Using writer
                ' Standard Identifier Content
                writer.Write(_RecordSignature)
                ' Schema Version of tmp file
                writer.Write(CShort(9))
                ' Encrypted Boolean
                writer.Write(True)
                ' Filehack
                writer.Write(CInt(_FileHack))
                If InvariantRecordIndexSignature IsNot Nothing Then
                    Dim encryptedBuffer As Byte() = _crypto.Encrypt(InvariantRecordIndexSignature)
                    ' Total Length of Encrypted Content
                    writer.Write(encryptedBuffer.Length)
                    ' Content
                    writer.Write(encryptedBuffer)
                Else
                    writer.Write(0)
                End If
                ' This is the end of the header. The rollover check measures file size against
                ' this position.
                _CurrentWriteIndex = writer.BaseStream.Position
                _FirstWrite = True
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Appends the trailer: Int64 offset, the count signature characters, the offset again, and the
    ''' Int32 record count. Nothing is written if the file was never created.
    ''' </summary>
    Private Sub CollapseBuffer()
        Try
            If File.Exists(_absoluteFilePath) Then
                Dim writer As New BinaryWriter(New FileStream(_absoluteFilePath, FileMode.Append, FileAccess.Write, FileShare.Write))
                Using writer
                    writer.Write(_offset)
                    writer.Write(_RecordCountSignature)
                    writer.Write(_offset)
                    writer.Write(_BytesWritten)
                End Using
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Record layout: an Int32 artifact type, then an Int32 length plus the encrypted payload (0 if
    ''' empty), an Int64 recordOffset, and an Int32 length plus encrypted source info (0 if absent).
    ''' </summary>
    Public Sub WriteRecord(bytes As Byte(), recordOffset As Long, dataFileIdentifier As BrowserArtifactType)

        If Not _FirstWrite Then
            StartWrite()
        End If

        ' The size check runs before this record is written, so a file can exceed the limit by one
        ' record.
        CheckRolloverThreshold()

        Try
            Dim writer As New BinaryWriter(New FileStream(_absoluteFilePath, FileMode.Append, FileAccess.Write, FileShare.Write))
            Using writer

                ' The data file
                writer.Write(CInt(dataFileIdentifier))

                ' Write number of encrypted bytes
                If Not ByteArrayExtension.IsNullOrEmpty(bytes) Then
                    Dim encryptedBuffer As Byte() = _crypto.Encrypt(bytes)
                    writer.Write(encryptedBuffer.Length)
                    ' Write encrypted data chunk
                    writer.Write(encryptedBuffer)
                Else
                    writer.Write(0)
                End If

                ' Write next 8 Bytes that point to the start of the read data
                writer.Write(recordOffset)

                'Lob Persistence
                If _SourceType = RENLAVO.Sources.SourceType.FileSystem OrElse _SourceType = RENLAVO.Sources.SourceType.LogicalFileEvidence OrElse _SourceType = RENLAVO.Sources.SourceType.AndroidAppData Then
                    ' Source info is only stored for file-system, logical-evidence and Android app
                    ' data sources. All others get a 0 length.
                    _LobReader = New SourceInfoBuilder(_Reader, _SourceType, recordOffset)
                    Dim Lob As Byte() = _LobReader.Serialize()
                    If Not ByteArrayExtension.IsNullOrEmpty(Lob) Then
                        Dim lobCrypto As Byte() = _crypto.Encrypt(Lob)
                        writer.Write(lobCrypto.Length)
                        writer.Write(lobCrypto)
                    Else
                        writer.Write(0)
                    End If
                Else
                    writer.Write(0)
                End If

                _CurrentWriteIndex = writer.BaseStream.Position
                ' This counts records, not bytes, and the trailer writes this count.
                _BytesWritten += 1
            End Using
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Private Function BuildAbsolutePath() As String
        ' The name is built from _FileHack, the same value written into the header.
        Return IO.Path.Combine(_directoryPath, String.Format(StringResources.NotSupportedMessage(), _FileHack))
    End Function

    Private Sub CheckRolloverThreshold()
        'We like files smaller than 10MB
        Dim tenMB As Long = 10485760L
        If _CurrentWriteIndex > tenMB Then
            ' The trailer must be appended before RotateFile, and the new header written after it.
            CollapseBuffer()
            RotateFile()
            StartWrite()
        End If
    End Sub

    ''' <summary>
    ''' The trailer is written only on explicit disposal. disposedValue is set even when disposing
    ''' is False, so later calls do nothing.
    ''' </summary>
    Protected Sub Dispose5(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                CollapseBuffer()
                _crypto.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose5(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
