' Decodes one typed property value from a binary reader: a 16-bit type header, 16 bits of zero
' padding, and then a payload whose layout depends on the type. TryRead splits the header into a
' base type and flag bits. It then either hands the work to ReadVector for counted arrays or
' chooses a scalar reader in a single Select Case, and both paths share the small Read helpers.
' Wide strings are read as UTF-16, 8-bit strings use the code page given to the constructor, and
' nested variants get fresh instances with that same code page. Most payloads are padded to 4-byte
' boundaries through Get4ByteAlignedValue, and any exception during reading turns into a False
' result.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Serialization.PropertyStore
    Public Class TypedPropertyValue
        Implements IBinaryTryReadable

        ''' <summary>
        ''' Encoding used only for 8-bit strings (VT_LPSTR); it is fixed at construction and passed
        ''' as a code page number to every nested instance.
        ''' </summary>
        Private ReadOnly _codePageEncoding As Text.Encoding
        Private ReadOnly Property CodePageEncoding As Text.Encoding
            Get
                Return _codePageEncoding
            End Get
        End Property

        Private _type As PropVariantType
        Public ReadOnly Property Type As PropVariantType
            Get
                Return _type
            End Get
        End Property

        Private _name As String
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Private _value As Object
        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' Encoding.GetEncoding throws for a code page the runtime does not know, so a bad code
        ''' page fails here, before anything is read.
        ''' </summary>
        Public Sub New(codepage As Integer)
            _codePageEncoding = Text.Encoding.GetEncoding(codepage)
        End Sub

        ''' <summary>
        ''' Reads exactly one value from the reader's current position. On False, Type and Name may
        ''' already hold the header that was just read, and the reader is left wherever the failure
        ''' happened.
        ''' </summary>
        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                ' Throws InsufficientExecutionStackException when the stack is nearly used up;
                ' VT_VARIANT payloads recurse into TryRead, so deeply nested input ends in the
                ' Catch as False rather than in a stack overflow.
                System.Runtime.CompilerServices.RuntimeHelpers.EnsureSufficientExecutionStack()
                Dim typerawBase = reader.ReadUInt16()

                Dim typeraw As UShort = typerawBase
                _type = CType(typeraw, PropVariantType)
                ' Name is built from the full raw value, flag bits included; when that number
                ' matches no enum member, Enum.ToString gives its decimal digits.
                _name = Type.ToString()
                ' The low 12 bits are the base type and the top 4 bits are flags; for example, a
                ' raw &H1003 gives vType &H003 and vPadding &H1000, so it is read as a vector.
                Dim vType = typeraw And &HFFF
                Dim vPadding = typeraw And &HF000
                ' The header is followed by 16 reserved bits that must be zero, otherwise the
                ' value is rejected.
                Dim padding = reader.ReadUInt16()
                If padding <> 0 Then Return False

                If 0 <> (vPadding And &H1000) Then
                    ' A vector result of Nothing (zero count, an unhandled base type or a rejected
                    ' element) still returns True.
                    _value = ReadVector(reader, CType(vType, PropVariantType))
                    Return True
                ElseIf 0 <> (vPadding And &H2000) Then
                    'Not supported
                    Return False
                Else
                    'Normal
                    Select Case CType(vType, PropVariantType)
                        ' These types carry no payload, so nothing more is read.
                        Case PropVariantType.VT_EMPTY, PropVariantType.VT_NULL, PropVariantType.VT_VOID
                            _value = Nothing
                        Case PropVariantType.VT_I1
                            ' A 1-byte value fills a 4-byte slot, and the three bytes after it
                            ' must all be zero.
                            _value = reader.ReadSByte()
                            If Not reader.ReadBytes(3).ContainsOnlyNullBytes() Then Return False
                        Case PropVariantType.VT_UI1
                            _value = reader.ReadByte()
                            If Not reader.ReadBytes(3).ContainsOnlyNullBytes() Then Return False
                        Case PropVariantType.VT_I2
                            ' A 2-byte value is followed by 2 zero bytes that complete the 4-byte
                            ' slot.
                            _value = reader.ReadInt16()
                            If reader.ReadInt16() <> 0 Then Return False
                        Case PropVariantType.VT_UI2
                            _value = reader.ReadUInt16()
                            If reader.ReadInt16() <> 0 Then Return False
                        Case PropVariantType.VT_I4, PropVariantType.VT_INT
                            _value = reader.ReadInt32()
                        Case PropVariantType.VT_UI4, PropVariantType.VT_UINT
                            _value = reader.ReadUInt32()
                        Case PropVariantType.VT_I8
                            _value = reader.ReadInt64()
                        Case PropVariantType.VT_UI8
                            _value = reader.ReadUInt64()
                        Case PropVariantType.VT_R4
                            _value = reader.ReadSingle()
                        Case PropVariantType.VT_R8
                            _value = reader.ReadDouble()
                        Case PropVariantType.VT_CY
                            ' The 64-bit integer is scaled down by ten thousand, so 25000 becomes
                            ' 2.5.
                            _value = Decimal.FromOACurrency(reader.ReadInt64())
                        Case PropVariantType.VT_DATE
                            ' An OLE Automation date stored as a Double count of days, with the
                            ' fraction as the time of day.
                            _value = DateTime.FromOADate(reader.ReadDouble())
                        Case PropVariantType.VT_BSTR
                            _value = ReadBstr(reader)
                        Case PropVariantType.VT_LPSTR
                            _value = ReadLpstr(reader)
                        Case PropVariantType.VT_LPWSTR
                            _value = ReadLpwstr(reader)
                        Case PropVariantType.VT_BOOL
                            ' Only -1 (True) and 0 (False) are accepted, and the next 16 bits must
                            ' be zero; the bytes FF FF read as -1 and give True.
                            Dim rawbool As Short = reader.ReadInt16()
                            Dim someothervalue = reader.ReadInt16()
                            If rawbool <> -1 AndAlso rawbool <> 0 Then Return False
                            If someothervalue <> 0 Then Return False
                            _value = rawbool = -1
                        Case PropVariantType.VT_UNKNOWN
                            ' Consumes 4 bytes and keeps no value.
                            Dim padding2 = reader.ReadUInt32()
                            _value = Nothing
                        Case PropVariantType.VT_DECIMAL
                            ' BinaryReader.ReadDecimal consumes 16 bytes.
                            _value = reader.ReadDecimal()
                        Case PropVariantType.VT_FILETIME
                            _value = ReadFiletime(reader)
                        Case PropVariantType.VT_CF
                            _value = ReadClipboardData(reader)
                        Case PropVariantType.VT_CLSID
                            _value = New Guid(reader.ReadBytes(16))
                        Case PropVariantType.VT_ERROR
                            ' Kept as the raw 32-bit status code.
                            _value = reader.ReadUInt32()
                        ' ReadVtStream returns Nothing when the inner read fails, and this branch
                        ' still reports True.
                        Case PropVariantType.VT_STREAM, PropVariantType.VT_STORAGE, PropVariantType.VT_STREAMED_OBJECT, PropVariantType.VT_STORED_OBJECT, PropVariantType.VT_VERSIONED_STREAM
                            'moniker names
                            _value = ReadVtStream(reader)
                        Case PropVariantType.VT_BLOB, PropVariantType.VT_BLOB_OBJECT
                            _value = ReadBlob(reader)
                        Case PropVariantType.VT_VARIANT
                            ' A nested value carries its own full header and is read by a fresh
                            ' instance with the same code page; only its Value is kept, so its
                            ' type is not recorded here.
                            Dim typedsub As New TypedPropertyValue(CodePageEncoding.CodePage)
                            If typedsub.TryRead(reader) Then
                                _value = typedsub.Value
                            Else
                                Return False
                            End If
                        Case Else
                            ' An unrecognised base type is not an error: the raw header is kept so
                            ' callers can inspect it, and True is returned even though no payload
                            ' is consumed.
                            _value = New UnknownPropVariant(typerawBase)
                    End Select

                    Return True
                End If
            Catch
                ' Any exception ends here as False, including end of stream, the size check in
                ' EnsureVectorFits and stack exhaustion.
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rounds up to the next multiple of 4: 5 gives (4 - 1) Mod 4 = 3, so 8, while 8 gives (4 -
        ''' 0) Mod 4 = 0 and stays 8. It is Shared so VtStream can use it too.
        ''' </summary>
        Public Shared Function Get4ByteAlignedValue(value As Integer) As Integer
            Dim adjustment = (4 - (value Mod 4)) Mod 4
            Return value + adjustment
        End Function

        ''' <summary>
        ''' Layout is an Int32 byte length, the bytes, then padding to 4; for length 5, five bytes
        ''' are returned and the count 3 goes to Skip.
        ''' </summary>
        Private Function ReadBlob(reader As BinaryReader) As Byte()
            Dim length = reader.ReadInt32()
            Dim alignment = Get4ByteAlignedValue(length) - length
            Dim returnValue = reader.ReadBytes(length)
            reader.Skip(alignment)
            Return returnValue
        End Function

        ''' <summary>
        ''' A zero or negative byte count gives an empty string without reading further. The aligned
        ''' count is read so the stream stays on a 4-byte boundary, but only strbytecount bytes are
        ''' decoded and NULs are trimmed from both ends; a count of 6 reads 8 bytes and decodes 3
        ''' characters.
        ''' </summary>
        Private Function ReadBstr(reader As BinaryReader) As String
            Dim strbytecount = reader.ReadInt32()
            If strbytecount <= 0 Then Return String.Empty

            Dim alignedbytecount = Get4ByteAlignedValue(strbytecount)
            Dim strbytes = reader.ReadBytes(alignedbytecount)
            Return Text.Encoding.Unicode.GetString(strbytes, 0, strbytecount).Trim(Convert.ToChar(0))
        End Function

        ''' <summary>
        ''' Like ReadBlob but with a format id after the length; the id is read and dropped, and
        ''' only the length bytes are returned.
        ''' </summary>
        Private Function ReadClipboardData(reader As BinaryReader) As Byte()
            Dim length = reader.ReadInt32()
            Dim formatId = reader.ReadInt32()
            Dim alignment = Get4ByteAlignedValue(length) - length
            Dim returnValue = reader.ReadBytes(length)
            reader.Skip(alignment)
            Return returnValue
        End Function

        Private Function ReadFiletime(reader As BinaryReader) As DateTime
            Return DateConverter.FromFiletime(reader.ReadInt64())
        End Function

        ''' <summary>
        ''' Same layout as ReadBstr but decoded with the code page encoding; only a count of exactly
        ''' 0 returns early.
        ''' </summary>
        Private Function ReadLpstr(reader As BinaryReader) As String
            Dim strbytecount = reader.ReadInt32()
            If strbytecount = 0 Then Return String.Empty

            Dim alignedbytecount = Get4ByteAlignedValue(strbytecount)
            Dim strbytes = reader.ReadBytes(alignedbytecount)
            Return CodePageEncoding.GetString(strbytes, 0, strbytecount).Trim(Convert.ToChar(0))
        End Function

        ''' <summary>
        ''' The prefix counts characters, not bytes: 3 characters make 6 bytes, 8 bytes are read
        ''' after alignment, and 6 are decoded.
        ''' </summary>
        Private Function ReadLpwstr(reader As BinaryReader) As String
            Dim strLength = reader.ReadInt32()
            If strLength = 0 Then Return String.Empty

            Dim strByteCount = strLength * 2
            Dim alignedByteCount = Get4ByteAlignedValue(strByteCount)
            Dim strBytes = reader.ReadBytes(alignedByteCount)
            Return Text.Encoding.Unicode.GetString(strBytes, 0, strByteCount).Trim(Convert.ToChar(0))
        End Function

        Private Function ReadVtStream(reader As BinaryReader) As VtStream
            Dim retValue As New VtStream()
            If retValue.TryRead(reader) Then
                Return retValue
            Else
                Return Nothing
            End If

        End Function

        ''' <summary>
        ''' A count followed by that many wide strings; a zero count gives Nothing rather than an
        ''' empty array.
        ''' </summary>
        Private Function ReadStringVector(reader As BinaryReader) As String()
            Dim elements As UInteger = reader.ReadUInt32()
            If elements = 0 Then Return Nothing
            EnsureVectorFits(reader, elements, 4)

            Dim returnValue As New Generic.List(Of String)()
            For i As Long = 0 To CLng(elements) - 1
                returnValue.Add(ReadLpwstr(reader))
            Next

            Return returnValue.ToArray()
        End Function

        ''' <summary>
        ''' Lower bound of bytes per element for the vector size check; variable-length types fall
        ''' back to 4, the size of their length prefix, and VT_CF counts 8 for its length and format
        ''' id.
        ''' </summary>
        Private Shared Function GetVectorElementMinimumSize(vType As PropVariantType) As Integer
            Select Case vType
                Case PropVariantType.VT_I1, PropVariantType.VT_UI1
                    Return 1
                Case PropVariantType.VT_I2, PropVariantType.VT_UI2
                    Return 2
                Case PropVariantType.VT_I8, PropVariantType.VT_UI8, PropVariantType.VT_R8, PropVariantType.VT_CY, PropVariantType.VT_DATE, PropVariantType.VT_FILETIME, PropVariantType.VT_CF
                    Return 8
                Case PropVariantType.VT_CLSID
                    Return 16
                Case Else
                    Return 4
            End Select
        End Function

        ''' <summary>
        ''' Checks only seekable streams. It throws before any array is allocated when the count
        ''' cannot fit: 1,000,000 VT_R8 elements need 8,000,000 bytes, so with 100 bytes left the
        ''' exception comes before a million-entry array is built.
        ''' </summary>
        Private Shared Sub EnsureVectorFits(reader As BinaryReader, elements As UInteger, elementSize As Integer)
            If Not reader.BaseStream.CanSeek Then Return
            Dim remaining As Long = reader.BaseStream.Length - reader.BaseStream.Position
            If CLng(elements) * elementSize > remaining Then Throw New EndOfStreamException()
        End Sub

        Private Function ReadVector(reader As BinaryReader, vType As PropVariantType) As Object
            ' The element count is an unsigned 32-bit value; zero returns Nothing before any array
            ' is created.
            Dim elements As UInteger = reader.ReadUInt32()
            If elements = 0 Then Return Nothing
            EnsureVectorFits(reader, elements, GetVectorElementMinimumSize(vType))
            Select Case vType
                Case PropVariantType.VT_I1
                    Dim returnValue(CInt(elements - 1)) As SByte
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadSByte()
                    Next
                    ' Byte-sized elements are padded as a group, so 5 elements consume 5 bytes and
                    ' then 3 more.
                    Dim alignedsizetoread As Integer = Get4ByteAlignedValue(CInt(elements)) - CInt(elements)
                    If alignedsizetoread > 0 Then reader.Skip(alignedsizetoread)
                    Return returnValue
                Case PropVariantType.VT_UI1
                    Dim returnValue(CInt(elements - 1)) As Byte
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadByte()
                    Next
                    Dim alignedsizetoread As Integer = Get4ByteAlignedValue(CInt(elements)) - CInt(elements)
                    If alignedsizetoread > 0 Then reader.Skip(alignedsizetoread)
                    Return returnValue
                Case PropVariantType.VT_I2
                    Dim returnValue(CInt(elements - 1)) As Short
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadInt16()
                    Next
                    ' Three shorts take 6 bytes and are padded by 2 to reach 8.
                    Dim alignedsizetoread As Integer = Get4ByteAlignedValue(CInt(elements * 2)) - CInt(elements * 2)
                    If alignedsizetoread > 0 Then reader.Skip(alignedsizetoread)
                    Return returnValue
                Case PropVariantType.VT_UI2
                    Dim returnValue(CInt(elements - 1)) As UShort
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadUInt16()
                    Next
                    Dim alignedsizetoread As Integer = Get4ByteAlignedValue(CInt(elements * 2)) - CInt(elements * 2)
                    If alignedsizetoread > 0 Then reader.Skip(alignedsizetoread)
                    Return returnValue
                ' 4-byte and 8-byte element types already end on a boundary, so they need no
                ' padding step.
                Case PropVariantType.VT_I4
                    Dim returnValue(CInt(elements - 1)) As Integer
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadInt32()
                    Next
                    Return returnValue
                Case PropVariantType.VT_UI4
                    Dim returnValue(CInt(elements - 1)) As UInteger
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadUInt32()
                    Next
                    Return returnValue
                Case PropVariantType.VT_I8
                    Dim returnValue(CInt(elements - 1)) As Long
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadInt64()
                    Next
                    Return returnValue
                Case PropVariantType.VT_UI8
                    Dim returnValue(CInt(elements - 1)) As ULong
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadUInt64()
                    Next
                    Return returnValue
                Case PropVariantType.VT_R4
                    Dim returnValue(CInt(elements - 1)) As Single
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadSingle()
                    Next
                    Return returnValue
                Case PropVariantType.VT_R8
                    Dim returnValue(CInt(elements - 1)) As Double
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadDouble()
                    Next
                    Return returnValue
                Case PropVariantType.VT_CY
                    Dim returnValue(CInt(elements - 1)) As Decimal
                    For i As Integer = 0 To CInt(elements - 1)
                        ' Each Long is scaled down by ten thousand into a Decimal.
                        returnValue(i) = Decimal.FromOACurrency(reader.ReadInt64())
                    Next
                    Return returnValue
                Case PropVariantType.VT_DATE
                    Dim returnValue(CInt(elements - 1)) As Date
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = Date.FromOADate(reader.ReadDouble())
                    Next
                    Return returnValue
                Case PropVariantType.VT_BSTR
                    Dim returnValue(CInt(elements - 1)) As String
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = ReadBstr(reader)
                    Next
                    Return returnValue
                Case PropVariantType.VT_BOOL
                    Dim returnValue(CInt(elements - 1)) As Boolean
                    For i As Integer = 0 To CInt(elements - 1)
                        Dim rawbool As Short = reader.ReadInt16()
                        Dim someothervalue = reader.ReadInt16()
                        ' Unlike the scalar case, any value other than -1 gives False, and a
                        ' nonzero second half turns the whole vector into Nothing.
                        returnValue(i) = rawbool = -1
                        If someothervalue <> 0 Then Return Nothing
                    Next
                    Return returnValue
                Case PropVariantType.VT_VARIANT
                    ' Each element carries its own header and is read recursively; one failed
                    ' element makes the whole vector Nothing.
                    Dim returnValue As New List(Of Object)
                    For i As Integer = 0 To CInt(elements - 1)
                        Dim tp As New TypedPropertyValue(CodePageEncoding.CodePage)
                        If tp.TryRead(reader) Then
                            returnValue.Add(tp.Value)
                        Else
                            Return Nothing
                        End If
                    Next
                    Return returnValue.ToArray()
                Case PropVariantType.VT_ERROR
                    Dim returnValue(CInt(elements - 1)) As UInteger
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = reader.ReadUInt32()
                    Next
                    Return returnValue
                Case PropVariantType.VT_LPSTR
                    Dim returnValue As New List(Of String)()
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue.Add(ReadLpstr(reader))
                    Next
                    Return returnValue.ToArray()
                Case PropVariantType.VT_LPWSTR
                    Dim returnValue As New List(Of String)
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue.Add(ReadLpwstr(reader))
                    Next
                    Return returnValue.ToArray()
                Case PropVariantType.VT_FILETIME
                    Dim returnValue(CInt(elements - 1)) As DateTime
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = ReadFiletime(reader)
                    Next
                    Return returnValue
                Case PropVariantType.VT_CF
                    Dim returnValue As New List(Of Byte())
                    For i As Integer = 0 To CInt(elements - 1)
                        ' Each element carries its own length, format id and padding.
                        returnValue.Add(ReadClipboardData(reader))
                    Next
                    Return returnValue.ToArray()
                Case PropVariantType.VT_CLSID
                    Dim returnValue(CInt(elements - 1)) As Guid
                    For i As Integer = 0 To CInt(elements - 1)
                        returnValue(i) = New Guid(reader.ReadBytes(16))
                    Next
                    Return returnValue
            End Select
            ' Base types not listed above, such as VT_DECIMAL or VT_BLOB vectors, give Nothing.
            Return Nothing
        End Function

    End Class
End Namespace
