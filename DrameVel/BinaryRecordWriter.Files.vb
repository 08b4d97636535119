Partial Friend NotInheritable Class BinaryRecordWriter

    ''' <summary>
    ''' The record files go to the job's working directory, numbered from 0. The source reader and
    ''' type feed the source info kept with each record. The records are encrypted with a key made
    ''' from the job id.
    ''' </summary>
    Public Sub New(job As JobContext, reader As IO.BinaryReader)
        _Reader = reader
        _SourceType = job.GetSourceType()
        _directoryPath = job.GetWorkingDirectory()
        _RecordSignature = Text.Encoding.ASCII.GetBytes("DVRECORD")
        _RecordCountSignature = "DVCOUNT".ToCharArray()
        _offset = 0L
        _FileHack = 0
        _absoluteFilePath = BuildAbsolutePath()
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            _crypto = New AesCipher(sha.ComputeHash(Text.Encoding.UTF8.GetBytes(job.GetDuration().ToString())))
        End Using
    End Sub

    ''' <summary>
    ''' Moves on to the next numbered file; its record count starts again at zero.
    ''' </summary>
    Private Sub RotateFile()
        _FileHack += 1
        _BytesWritten = 0
        _absoluteFilePath = BuildAbsolutePath()
    End Sub

End Class
