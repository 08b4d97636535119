Imports RENLAVO.Utilities.DiscUtils.Ntfs
Imports RENLAVO.Utilities.DiscUtils.Ntfs.Extensions
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Checks that the bytes near an offset form a file-table record with a resident Data attribute
''' named "$Max". On success it stores the raw record bytes under the record's start offset.
''' </summary>
Friend NotInheritable Class MftRecordScanTask
    Inherits RecordReader

    Sub New(reader As IO.BinaryReader, offset As Long, writer As DictionaryPersistence)
        _offset2 = offset
        _reader2 = reader
        _context = writer

    End Sub

    Public Overrides Sub Parse()
        ' The kind is set before the check, so it is recorded even when the check fails.
        _context.SetKind(GetState())
        CheckFileRecord()

    End Sub

    Private Sub CheckFileRecord()
        Dim dummyFileRecordData() As Byte
        Dim finder = New MftRecordFinder(_reader2, _offset2)

        Dim fileRecordStart = finder.FindRecordStart()
        ' -1 means no record start was found, and nothing is stored.
        If fileRecordStart = -1 Then
            _isValid = False
            Return
        End If

        Dim fileRecord As FileRecord
        Dim fileRecordData() As Byte

        Try
            _reader2.BaseStream.Seek(fileRecordStart, IO.SeekOrigin.Begin)
            ' ReadBytes returns fewer than 1024 bytes near the end of the stream. Errors from a
            ' short or damaged record land in the Catch and mark it invalid.
            dummyFileRecordData = _reader2.ReadBytes(1024)

            ' ToArray takes a separate copy for storage, made before the bytes are parsed.
            fileRecordData = dummyFileRecordData.ToArray
            fileRecord = New FileRecord(512)

            fileRecord.FromBytes(dummyFileRecordData, 0)
        Catch ex As Exception
            _isValid = False
            Return
        End Try

        If Not CheckAttribute(fileRecord) Then
            _isValid = False
            Return
        End If

        Dim fileRecordMap As New Dictionary(Of Integer, Object) From {
           {2, fileRecordData}
       }
        Dim fileRecordBytes = DictionarySerializer.Serialize(fileRecordMap)

        ' Stored under the record's absolute start, not the offset the scan began at.
        _context.StoreBytes(fileRecordBytes, fileRecordStart)

    End Sub

    Private Function CheckAttribute(fileRecord As FileRecord) As Boolean

        For Each attribute As AttributeRecord In fileRecord.Attributes
            Dim indexAllocAttr = attribute
            If indexAllocAttr.AttributeType <> AttributeType.Data Then
                Continue For
            End If

            ' Non-resident data attributes are ignored, so only an attribute held inside the
            ' record counts.
            If indexAllocAttr.IsNonResident Then
                Continue For
            End If
            If indexAllocAttr.Name = VISITOR_ATTR_NAME Then
                Return True
            End If
        Next

        Return False
    End Function


    Private Const VISITOR_ATTR_NAME As String = "$Max"

End Class
