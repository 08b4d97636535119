' Checks candidate records in a binary stream against structural rules before their contents are
' used. XmlCountValidator parses an XML payload over a byte range and rejects it unless exactly
' two matching child elements are present. If the payload yields a dictionary, it serializes that
' dictionary into its context under the record's offset. ImageHeaderParser reads a fixed-size
' block, checks selected 32-bit fields and matches the bytes after a 96-byte header against a
' regular expression before it exposes any header field. The shared functions adjust an
' ArtifactDescriptor from a regex match. TryLocateEntry moves its timestamp back to a 128-aligned
' start and sets a length, and AdvanceByMatch sets the version to the match length.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Serialization

#Region "Content Regular Expressions"

Friend NotInheritable Class XmlCountValidator
    Inherits RecordReader

    ''' <summary>
    ''' Maps the arguments onto RecordReader fields: seekStart becomes the offset, seekStop the size
    ''' and recordSize the count. All three are later passed unchanged to XmlPayloadReader3.
    ''' </summary>
    Public Sub New(parse As BinaryReader, seekStart As Long, seekStop As Long, recordSize As Integer, context As DictionaryPersistence)
        _offset2 = seekStart
        _size = seekStop
        _count = recordSize
        _reader2 = parse
        _context = context
    End Sub

    ''' <summary>
    ''' The context's kind is set before the content is processed, so it is recorded even when
    ''' processing then marks the record invalid.
    ''' </summary>
    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        Me.processContent()
    End Sub

    ''' <summary>
    ''' Marks the record invalid on a failed parse or a wrong element count. On success nothing sets
    ''' _isValid, so it keeps whatever value it already had.
    ''' </summary>
    Private Sub processContent()

        Dim tmpDictionary As Dictionary(Of String, Object)

        Dim myCPos As New XmlPayloadReader3(_reader2, _offset2, _size, _count)

        If myCPos.HasParseFailed() Then
            _isValid = False
            Exit Sub
        End If

        ' When the payload has no XML root, the count check is skipped and processing goes
        ' straight on to ToDictionary.
        If myCPos.GetXmlRoot() IsNot Nothing Then
            ' Counts direct children with the resource-named element name whose text equals either
            ' of two resource strings. Two children that both hold the first value also count as 2
            ' and pass, while one match or three matches fail.
            Dim tmpElements As Integer = myCPos.GetXmlRoot().Elements(XName.Get(StringResources2.GetString(-1982279823), String.Empty)) _
                       .Where(Function(element) element.Value = StringResources2.GetString(-1982252653) Or element.Value = StringResources2.GetString(-1982252616)).Select(Function(element) element).Count()
            If tmpElements <> 2 Then
                _isValid = False
                Exit Sub
            End If
        End If

        tmpDictionary = myCPos.ToDictionary()

        ' Nothing is stored when ToDictionary returns Nothing, and the record is not marked
        ' invalid in that case.
        If (tmpDictionary IsNot Nothing) Then

            Dim tmpSerialize As Byte() = DictionarySerializer.Serialize(tmpDictionary)

            ' The serialized bytes are keyed by the record's start offset, not by its size or
            ' count.
            _context.StoreBytes(tmpSerialize, _offset2)

        End If

    End Sub

    ''' <summary>
    ''' Group 0 is the whole match, so the version becomes the match length; a 12-character match
    ''' sets 12. The function always returns True.
    ''' </summary>
    Public Shared Function AdvanceByMatch(h As Match, descriptor As ArtifactDescriptor) As Boolean
        descriptor.SetVersion(h.Groups(0).Length)
        Return True
    End Function

End Class
#End Region

#Region "Validator"

''' <summary>
''' Reads mySeekSize bytes from recordStart. The first 96 bytes are header fields read with
''' BitConverter, and the bytes after them, except the last one, form the payload.
''' </summary>
Friend NotInheritable Class ImageHeaderParser

    Private ReadOnly myBinaryReader As BinaryReader
    Private ReadOnly myRecordStart As Long
    Private ReadOnly myRecordSize As Long
    Private ReadOnly mySeekSize As Integer
    Private ReadOnly myEndSeek As Long

    Private myIsInvalid As Boolean
    Private myMagicValue As UInt32
    Private myMajorVersion As UInt32
    Private myMinorVersion As UInt32
    Private myStreamCount As Int32
    Private myColumnCount As Int32
    Private myRowCount As Int32
    Private myTableMask As UInt64
    Private myPayloadSize As Int32
    Private myReserved36 As UInt32
    Private myTableOffset40 As Int32
    Private myTableOffset44 As Int32
    Private myIndexSize48 As Int32
    Private myIndexSize52 As Int32
    Private myFlags56 As UInt32
    Private myFlags60 As UInt32
    Private myFlags64 As UInt32
    Private myFlags68 As UInt32
    Private myFlags72 As UInt32
    Private myCount76 As Int32
    Private myCount80 As Int32
    Private myCount84 As Int32
    Private myCount88 As Int32
    Private myFlags92 As UInt32
    Private myHeaderBinary As Byte()

    Private Shared ReadOnly myRegexMain As New Regex(StringResources2.GetString(-1982323741), RegexOptions.IgnoreCase Or RegexOptions.Compiled Or RegexOptions.CultureInvariant)
    Private Shared ReadOnly sysTextEncoding As Encoding = Encoding.GetEncoding(28591)

    ''' <summary>
    ''' The stream is positioned at recordStart before parseMaxHeader runs. Parsing relies on this
    ''' seek and moves the reader forward by up to seekSize bytes.
    ''' </summary>
    Public Sub New(reader As BinaryReader, recordStart As Long, recordSize As Long, seekSize As Integer)
        myBinaryReader = reader
        myRecordStart = recordStart
        myRecordSize = recordSize
        Me.mySeekSize = seekSize
        Me.myBinaryReader.BaseStream.Seek(recordStart, SeekOrigin.Begin)
        myEndSeek = Me.myBinaryReader.BaseStream.Length

        Me.parseMaxHeader()
    End Sub

    Public Function GetIsInvalid() As Boolean
        Return myIsInvalid
    End Function

    Public Function GetMagicValue() As UInt32
        Return myMagicValue
    End Function

    Public Function GetMajorVersion() As UInt32
        Return myMajorVersion
    End Function

    Public Function GetMinorVersion() As UInt32
        Return myMinorVersion
    End Function

    Public Function GetStreamCount() As Int32
        Return myStreamCount
    End Function

    Public Function GetColumnCount() As Int32
        Return myColumnCount
    End Function

    Public Function GetRowCount() As Int32
        Return myRowCount
    End Function

    Public Function GetTableMask() As UInt64
        Return myTableMask
    End Function

    Public Function GetPayloadSize() As Int32
        Return myPayloadSize
    End Function

    Public Function GetReserved36() As UInt32
        Return myReserved36
    End Function

    Public Function GetTableOffset40() As Int32
        Return myTableOffset40
    End Function

    Public Function GetTableOffset44() As Int32
        Return myTableOffset44
    End Function

    Public Function GetIndexSize48() As Int32
        Return myIndexSize48
    End Function

    Public Function GetIndexSize52() As Int32
        Return myIndexSize52
    End Function

    Public Function GetFlags56() As UInt32
        Return myFlags56
    End Function

    Public Function GetFlags60() As UInt32
        Return myFlags60
    End Function

    Public Function GetFlags64() As UInt32
        Return myFlags64
    End Function

    Public Function GetFlags68() As UInt32
        Return myFlags68
    End Function

    Public Function GetFlags72() As UInt32
        Return myFlags72
    End Function

    Public Function GetCount76() As Int32
        Return myCount76
    End Function

    Public Function GetCount80() As Int32
        Return myCount80
    End Function

    Public Function GetCount84() As Int32
        Return myCount84
    End Function

    Public Function GetCount88() As Int32
        Return myCount88
    End Function

    Public Function GetFlags92() As UInt32
        Return myFlags92
    End Function

    Public Function GetPayload() As Byte()
        Return myHeaderBinary
    End Function

    Private Sub parseMaxHeader()
        ' ReadBytes returns fewer bytes near the end of the stream, and that short read is what
        ' marks the record invalid here.
        Dim hdBinary() As Byte = myBinaryReader.ReadBytes(mySeekSize)

        If (hdBinary.Length <> mySeekSize) Then
            myIsInvalid = True
            Exit Sub
        End If

        ' Whenever the value stored at offset 32 differs from the derived size it is replaced, so
        ' the result is always seekSize minus 97. For seekSize 200 the payload is 103 bytes,
        ' offsets 96 through 198, with byte 199 left out. seekSize must be at least 97 for the
        ' length to be non-negative.
        myPayloadSize = BitConverter.ToInt32(hdBinary, 32)

        If myPayloadSize <> (hdBinary.Length - 96 - 1) Then
            myPayloadSize = hdBinary.Length - 96 - 1
        End If

        ' Seven 32-bit fields are checked before anything is copied. The first failing check ends
        ' parsing with every header field still at zero.
        If Not validateBinaryInt(hdBinary, 4) OrElse Not validateBinaryInt(hdBinary, 8) OrElse Not validateBinaryInt(hdBinary, 36) OrElse Not validateBinaryInt(hdBinary, 56) OrElse Not validateBinaryInt(hdBinary, 60) OrElse Not validateBinaryInt(hdBinary, 64) OrElse Not validateBinaryInt(hdBinary, 68) Then
            myIsInvalid = True
            Exit Sub
        End If

        myHeaderBinary = New Byte(myPayloadSize - 1) {}
        Array.Copy(hdBinary, 96, myHeaderBinary, 0, myPayloadSize)
        ' Header fields are read only after the payload matches. An invalid result therefore
        ' leaves the header getters at zero, with only the payload size set, and the payload bytes
        ' also set if it was the match that failed.
        If Not matchMainContent(myHeaderBinary) Then
            myIsInvalid = True
            Exit Sub
        End If

        myMagicValue = BitConverter.ToUInt32(hdBinary, 0)
        myMajorVersion = BitConverter.ToUInt32(hdBinary, 4)
        myMinorVersion = BitConverter.ToUInt32(hdBinary, 8)
        myStreamCount = BitConverter.ToInt32(hdBinary, 12)
        myColumnCount = BitConverter.ToInt32(hdBinary, 16)
        myRowCount = BitConverter.ToInt32(hdBinary, 20)
        myTableMask = BitConverter.ToUInt64(hdBinary, 24)
        myReserved36 = BitConverter.ToUInt32(hdBinary, 36)
        myTableOffset40 = BitConverter.ToInt32(hdBinary, 40)
        myTableOffset44 = BitConverter.ToInt32(hdBinary, 44)
        myIndexSize48 = BitConverter.ToInt32(hdBinary, 48)
        myIndexSize52 = BitConverter.ToInt32(hdBinary, 52)
        myFlags56 = BitConverter.ToUInt32(hdBinary, 56)
        myFlags60 = BitConverter.ToUInt32(hdBinary, 60)
        myFlags64 = BitConverter.ToUInt32(hdBinary, 64)
        myFlags68 = BitConverter.ToUInt32(hdBinary, 68)
        myFlags72 = BitConverter.ToUInt32(hdBinary, 72)
        myCount76 = BitConverter.ToInt32(hdBinary, 76)
        myCount80 = BitConverter.ToInt32(hdBinary, 80)
        myCount84 = BitConverter.ToInt32(hdBinary, 84)
        myCount88 = BitConverter.ToInt32(hdBinary, 88)
        myFlags92 = BitConverter.ToUInt32(hdBinary, 92)

        myIsInvalid = False

    End Sub

    ''' <summary>
    ''' Accepts four zero bytes, or any value whose fourth byte is nonzero. Bytes 00 00 00 00 and 00
    ''' 00 00 01 pass, while 05 00 00 00 fails because, once the all-zero case is excluded, only the
    ''' fourth byte is tested.
    ''' </summary>
    Private Function validateBinaryInt(hdBinary As Byte(), seekOffset As Integer) As Boolean

        If hdBinary(seekOffset) = 0 AndAlso hdBinary(seekOffset + 1) = 0 AndAlso hdBinary(seekOffset + 2) = 0 AndAlso hdBinary(seekOffset + 3) = 0 Then
            Return True
        ElseIf (hdBinary(seekOffset + 3) And &HFF) > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Code page 28591 maps each byte to exactly one character, so the regex sees every payload
    ''' byte, non-ASCII ones included, as a single character.
    ''' </summary>
    Private Shared Function matchMainContent(contentString As Byte()) As Boolean
        Dim tmpString As String = sysTextEncoding.GetString(contentString)

        Return myRegexMain.IsMatch(tmpString)

    End Function

    ''' <summary>
    ''' Returns False at the first failed check and changes the descriptor only when every check
    ''' passes. The reader is left wherever the last seek and read put it.
    ''' </summary>
    Public Shared Function TryLocateEntry(reader As BinaryReader, h As Match, clusters As ArtifactDescriptor) As Boolean

        ' The timestamp is treated as a position 30 bytes past the record start. A timestamp of
        ' 286 gives a start of 256, which is a multiple of 128 and passes, while 300 gives 270 and
        ' fails.
        Dim tmpStart As Long = clusters.GetTimestamp() - 30

        If tmpStart < 0 Then
            Return False
        End If

        If (tmpStart Mod 128) > 0 Then
            Return False
        End If

        reader.BaseStream.Seek(tmpStart + 20, SeekOrigin.Begin)

        Dim j As Int32 = reader.ReadInt32

        If j <> 0 AndAlso j <> 1 AndAlso j <> 2 Then
            Return False
        End If

        ' q is formed from the first four characters of group 1, taken as Latin-1 bytes. Group 1
        ' must capture at least four characters for BitConverter to succeed.
        Dim q As Int32 = BitConverter.ToInt32(Encoding.GetEncoding(28591).GetBytes(h.Groups(1).Value), 0)

        If q < 0 OrElse q > 928 Then
            Return False
        End If

        ' The Int32 at start plus 36 must be zero, and the Int32 at start plus 72 must be 0, 1 or
        ' 2, as must the one read at start plus 20.
        reader.BaseStream.Seek(tmpStart + 36, SeekOrigin.Begin)

        Dim i As Int32 = reader.ReadInt32

        If i <> 0 Then
            Return False
        End If

        reader.BaseStream.Seek(tmpStart + 72, SeekOrigin.Begin)
        Dim dbcheck As Int32 = reader.ReadInt32

        If dbcheck <> 0 AndAlso dbcheck <> 1 AndAlso dbcheck <> 2 Then
            Return False
        End If

        clusters.SetTimestamp(tmpStart)
        ' The version becomes 97 plus q. That equals the seekSize from which ImageHeaderParser
        ' derives a q-byte payload: q = 100 gives 197, and 197 minus 97 is 100.
        clusters.SetVersion(96 + q + 1)

        Return True

    End Function

End Class
#End Region
