Imports System.IO

''' <summary>
''' Decodes the values of a record whose header a SectionReader2 has read and matched: integers
''' big-endian in 1 to 8 bytes, floats as IEEE doubles, text in the schema's encoding, blobs as
''' bytes. Only the part of the payload on the record's page is read, so a value that runs into the
''' overflow pages is cut short and flagged, and the values after it stay empty.
''' </summary>
Friend NotInheritable Class TableParser

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _header As SectionReader2
    Private ReadOnly _records As New List(Of FieldValue)
    Private _trailerValue As Long

    Public Sub New(reader As BinaryReader, header As SectionReader2)
        _reader = reader
        _header = header
    End Sub

    Public Function GetHeader() As SectionReader2
        Return _header
    End Function

    ''' <summary>
    ''' One value per header entry, in column order.
    ''' </summary>
    Public Function GetRecords() As List(Of FieldValue)
        Return _records
    End Function

    ''' <summary>
    ''' The first overflow page number when the record has more data, else 0.
    ''' </summary>
    Public Function GetTrailerValue() As Long
        Return _trailerValue
    End Function

    Public Sub Parse()
        _records.Clear()
        _trailerValue = 0L
        If Not _header.GetIsValid() Then
            Return
        End If

        Dim encoding As Text.Encoding = _header.GetSelectedColumn().GetEncoding()
        Dim localEnd As Long = _header.GetStartOffset() + _header.GetLocalSize()
        Dim streamEnd As Long = _reader.BaseStream.Length
        Dim position As Long = _header.GetDataOffset()
        Dim sizes As List(Of Long) = _header.GetContentSizes()

        For index As Integer = 0 To _header.GetEntries().Count - 1
            Dim entry As TypedValue = _header.GetEntries()(index)
            Dim size As Long = sizes(index)
            Dim available As Long = Math.Max(0L, Math.Min(size, Math.Min(localEnd, streamEnd) - position))
            Dim bytes As Byte() = New Byte() {}
            If available > 0L Then
                _reader.BaseStream.Seek(position, SeekOrigin.Begin)
                bytes = _reader.ReadBytes(CInt(available))
            End If
            Dim truncated As Boolean = bytes.Length < size
            _records.Add(New FieldValue(entry, size, Decode(entry.GetSerialType(), bytes, truncated, encoding), truncated))
            position += size
        Next

        If _header.HasMoreData() AndAlso localEnd + 4L <= streamEnd Then
            _reader.BaseStream.Seek(localEnd, SeekOrigin.Begin)
            Dim page As Byte() = _reader.ReadBytes(4)
            _trailerValue = (CLng(page(0)) << 24) Or (CLng(page(1)) << 16) Or (CLng(page(2)) << 8) Or page(3)
        End If
    End Sub

    ''' <summary>
    ''' A number that is cut short has no value; cut text and blobs keep what was read.
    ''' </summary>
    Private Shared Function Decode(kind As SerialType, bytes As Byte(), truncated As Boolean, encoding As Text.Encoding) As Object
        Select Case kind
            Case SerialType.Null
                Return Nothing
            Case SerialType.Constant0
                Return 0L
            Case SerialType.Constant1
                Return 1L
            Case SerialType.String
                Return encoding.GetString(bytes)
            Case SerialType.Blob
                Return bytes
        End Select
        If truncated Then
            Return Nothing
        End If
        If kind = SerialType.Floating Then
            Dim reversed As Byte() = CType(bytes.Clone(), Byte())
            If System.BitConverter.IsLittleEndian Then
                Array.Reverse(reversed)
            End If
            Return System.BitConverter.ToDouble(reversed, 0)
        End If
        ' Two's complement of the width: the first byte carries the sign.
        Dim value As Long = If((bytes(0) And &H80) <> 0, -1L, 0L)
        For Each current As Byte In bytes
            value = (value << 8) Or current
        Next
        Return value
    End Function

End Class
