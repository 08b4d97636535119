''' <summary>
''' Stores the parsed records of a run: each serialized field dictionary goes to the job's record
''' files with the offset it was found at and the artifact kind set last.
''' </summary>
Friend NotInheritable Class DictionaryPersistence
    Implements IDisposable

    Private ReadOnly _writer As BinaryRecordWriter
    Private _kind As BrowserArtifactType

    Public Sub New(job As JobContext, reader As IO.BinaryReader)
        _writer = New BinaryRecordWriter(job, reader)
    End Sub

    ''' <summary>
    ''' The artifact kind the following records belong to.
    ''' </summary>
    Public Sub SetKind(kind As BrowserArtifactType)
        _kind = kind
    End Sub

    Public Sub StoreBytes(bytes As Byte(), offset As Long)
        _writer.WriteRecord(bytes, offset, _kind)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _writer.Dispose()
    End Sub

End Class
