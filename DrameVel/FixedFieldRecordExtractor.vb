Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads a fixed-layout entry through EntryInfoReader, with no table schema, and stores its fields
''' as a serialized dictionary.
''' </summary>
Friend NotInheritable Class FixedFieldRecordExtractor : Inherits RecordReader

    Public Sub New(reader As BinaryReader, offset As Long, size As Long, context As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _reader2 = reader
        _context = context
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ReadRecord()
    End Sub

    Private Sub ReadRecord()
        Dim info As New EntryInfoReader(_reader2, _offset2, _size)
        ' An entry reporting IsEnabled is marked invalid, and nothing is stored.
        If info.IsEnabled() Then
            _isValid = False
            Return
        End If

        Dim values As New Dictionary(Of Integer, Object) From {
            {0, info.GetDataSize()},
            {1, info.GetDataOffset()},
            {2, info.GetFlagsA()},
            {3, info.GetFlagsB()},
            {4, info.GetFlagsC()},
            {5, info.GetCreatedTime()},
            {6, info.GetModifiedTime()},
            {7, info.GetAccessedTime()},
            {8, info.GetAttributes()},
            {9, info.GetSequenceNumber()}
        }

        ' A name is required. Without one, the whole record is discarded, even though keys 0 to 9
        ' are already built.
        If Not String.IsNullOrEmpty(info.GetName()) Then
            values.Add(10, info.GetName())
        Else
            _isValid = False
            Return
        End If
        ' Byte and text fields that are Nothing or empty are left out. Readers must treat missing
        ' keys 11 to 14 as absent values.
        If Not info.GetHeaderBytes().IsNullOrEmpty() Then
            values.Add(11, info.GetHeaderBytes())
        End If
        If Not info.GetExtraBytes().IsNullOrEmpty() Then
            values.Add(12, info.GetExtraBytes())
        End If
        If Not String.IsNullOrEmpty(info.GetDescription()) Then
            values.Add(13, info.GetDescription())
        End If
        If Not info.GetTrailerBytes().IsNullOrEmpty() Then
            values.Add(14, info.GetTrailerBytes())
        End If

        Dim data As Byte() = DictionarySerializer.Serialize(values)
        ' Stored 20 bytes before the entry offset; for example, an offset of 120 is stored at 100.
        _context.StoreBytes(data, _offset2 - 20L)
    End Sub

End Class
