' Parses a fixed-layout binary header and separately probes whether a stream offset holds such a
' block. The constructor seeks the shared reader to the given position and immediately calls
' DoSxOutMain, which reads one buffer, decodes nine 4-byte fields from its first 36 bytes and
' splits the rest into two byte blocks. The getters only return what that call stored.
' TryReadBlock is a shared probe that takes the block sizes from a regex match, reads the first
' block at the candidate offset and tests it against a text pattern before recording the total
' length on the section.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text

Friend NotInheritable Class HeaderReader

#Region "Fields"

    Private m_BinRdr As BinaryReader
    Private m_Pos As Long
    Private m_GprecEnd As Long
    Private m_DoHdrLen As Integer
    Private m_StreamLength As Long

    ''' <summary>
    ''' When True, fields read after the failing check keep their defaults and the block arrays stay
    ''' Nothing.
    ''' </summary>
    Private m_IsInvalid As Boolean

#Region "Header fields"

    Private m_MajorVersion As UInteger
    Private m_MinorVersion As UInteger
    Private m_EntryCount As Integer
    Private m_HeaderFlags As UInteger
    Private m_DataOffset As UInteger
    Private m_TableOffset As UInteger
    Private m_TableSize As UInteger
    Private m_FirstBlockSize As UInteger
    Private m_SecondBlockSize As UInteger
    Private m_FirstBlock As Byte()
    Private m_SecondBlock As Byte()

#End Region

    ''' <summary>
    ''' Input must start with at least three characters from uppercase letters, digits or code
    ''' points 0x20 to 0x7F, followed by space, 0x01, space, 0x01.
    ''' </summary>
    Private Shared ReadOnly m_RegexSxGprecSource As New Regex( _
        "\A[A-Z0-9\x20-\x7F]{3,}\x20\x01\x20\x01", _
        RegexOptions.Compiled Or RegexOptions.CultureInvariant)

    ''' <summary>
    ''' Latin-1 maps each byte to the character with the same code, so the regex character ranges
    ''' test the raw byte values.
    ''' </summary>
    Private Shared ReadOnly m_Latin1 As Encoding = Encoding.GetEncoding(28591)

#End Region

#Region "Constructor"

    Public Sub New(ByVal binRdr As BinaryReader, ByVal pos As Long, ByVal gprecEnd As Long, ByVal doHdrLen As Integer)

        m_BinRdr = binRdr
        m_Pos = pos
        m_GprecEnd = gprecEnd
        m_DoHdrLen = doHdrLen

        ' DoSxOutMain reads from the current position, so the seek must come first; constructing
        ' the object moves the caller's stream.
        m_BinRdr.BaseStream.Seek(pos, SeekOrigin.Begin)
        m_StreamLength = m_BinRdr.BaseStream.Length
        DoSxOutMain()

    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' When TRUE, the header is invalid.
    ''' </summary>
    Public Function GetIsInvalid() As Boolean
        Return m_IsInvalid
    End Function

    ''' <summary>
    ''' Value at offset 0 of the header.
    ''' </summary>
    Public Function GetMajorVersion() As UInteger
        Return m_MajorVersion
    End Function

    ''' <summary>
    ''' Value at offset 4 of the header.
    ''' </summary>
    Public Function GetMinorVersion() As UInteger
        Return m_MinorVersion
    End Function

    ''' <summary>
    ''' Number of entries.
    ''' </summary>
    Public Function GetEntryCount() As Integer
        Return m_EntryCount
    End Function

    ''' <summary>
    ''' Value at offset 12 of the header.
    ''' </summary>
    Public Function GetHeaderFlags() As UInteger
        Return m_HeaderFlags
    End Function

    ''' <summary>
    ''' Value at offset 16 of the header.
    ''' </summary>
    Public Function GetDataOffset() As UInteger
        Return m_DataOffset
    End Function

    ''' <summary>
    ''' Value at offset 20 of the header.
    ''' </summary>
    Public Function GetTableOffset() As UInteger
        Return m_TableOffset
    End Function

    ''' <summary>
    ''' Value at offset 24 of the header.
    ''' </summary>
    Public Function GetTableSize() As UInteger
        Return m_TableSize
    End Function

    ''' <summary>
    ''' Length of the first block.
    ''' </summary>
    Public Function GetFirstBlockSize() As UInteger
        Return m_FirstBlockSize
    End Function

    ''' <summary>
    ''' Length of the second block.
    ''' </summary>
    Public Function GetSecondBlockSize() As UInteger
        Return m_SecondBlockSize
    End Function

    ''' <summary>
    ''' First block following the header.
    ''' </summary>
    Public Function GetFirstBlock() As Byte()
        Return m_FirstBlock
    End Function

    ''' <summary>
    ''' Second block following the first block.
    ''' </summary>
    Public Function GetSecondBlock() As Byte()
        Return m_SecondBlock
    End Function

#End Region


#Region "methods"

    Private Sub DoSxOutMain()

        ' Header and both blocks come in one read; a shorter result means the stream ended first.
        Dim gprecHdr As Byte() = m_BinRdr.ReadBytes(m_DoHdrLen)

        If gprecHdr.Length <> m_DoHdrLen Then
            m_IsInvalid = True
            Exit Sub
        End If

        ' The bytes are stored in the opposite order to what BitConverter reads, so each value is
        ' passed through SwapEndian.
        m_MajorVersion = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 0))
        m_MinorVersion = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 4))
        m_EntryCount = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToInt32(gprecHdr, 8))

        ' Zero entries marks the header invalid before any later field is decoded.
        If m_EntryCount = 0 Then
            m_IsInvalid = True
            Exit Sub
        End If

        m_HeaderFlags = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 12))
        m_DataOffset = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 16))
        m_TableOffset = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 20))
        m_TableSize = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 24))
        m_FirstBlockSize = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 28))
        m_SecondBlockSize = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(gprecHdr, 32))

        ' Sizes that disagree with the buffer are adjusted: with length 100, first 80 and second
        ' 10, first becomes 64 and second 0; with first 20 and second 5, second becomes 44.
        If ( _
            36 + CLng(m_FirstBlockSize) + CLng(m_SecondBlockSize)) <> gprecHdr.Length Then

            If (36 + CLng(m_FirstBlockSize)) > gprecHdr.Length Then
                m_FirstBlockSize = CType(gprecHdr.Length - 36, UInteger)
            End If
            m_SecondBlockSize = CType(gprecHdr.Length - 36 - (m_FirstBlockSize), UInteger)
        End If

        ' Put the first block in member
        m_FirstBlock = New Byte(m_FirstBlockSize - 1) {}
        Array.Copy(gprecHdr, 36, m_FirstBlock, 0, CType(m_FirstBlockSize, Integer))

        ' A zero size yields an empty array, because UInteger minus Integer is evaluated as Long,
        ' giving an upper bound of -1.
        m_SecondBlock = New Byte(m_SecondBlockSize - 1) {}
        ' The second block starts immediately after the first, at offset 36 plus the first block's
        ' size.
        Array.Copy(gprecHdr, 36 + (m_FirstBlockSize), m_SecondBlock, 0, CType(m_SecondBlockSize, Integer))

        m_IsInvalid = False

    End Sub

    Private Shared Function TestSxOutGprecSource(ByVal input As Byte()) As Boolean

        Dim s As String = m_Latin1.GetString(input)

        Return m_RegexSxGprecSource.IsMatch(s)

    End Function

#End Region


    Public Shared Function TryReadBlock(ByVal binRdr As BinaryReader, ByVal m As Match, ByVal section As ArtifactDescriptor) As Boolean

        ' Only offsets that are multiples of 128 are probed.
        If section.GetTimestamp() Mod 128 > 0 Then
            Return False
        Else

            Dim incfieldId1stFound As UInteger
            Dim incsFieldId1stFound As UInteger

            ' Each group must supply at least four characters; Latin-1 turns each character into
            ' one byte before the swap.
            incfieldId1stFound = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(Encoding.GetEncoding(28591).GetBytes(m.Groups(1).Value), 0))
            incsFieldId1stFound = RENLAVO.Utilities.BitConverter.SwapEndian(System.BitConverter.ToUInt32(Encoding.GetEncoding(28591).GetBytes(m.Groups(2).Value), 0))

            Dim blockStart As Long = CLng(section.GetTimestamp()) + 36

            ' The first block must start at a non-negative offset and fit within the stream.
            If blockStart < 0 OrElse CLng(incfieldId1stFound) > binRdr.BaseStream.Length - blockStart Then
                Return False
            End If

            ' The total length must fit in an Integer so the CInt conversions and SetVersion
            ' cannot overflow.
            If 36L + CLng(incfieldId1stFound) + CLng(incsFieldId1stFound) > Integer.MaxValue Then
                Return False
            End If

            ' This moves the reader's position as a side effect, even when the probe then fails.
            binRdr.BaseStream.Seek(section.GetTimestamp() + 36, SeekOrigin.Begin)

            Dim bufferTest As Byte() = binRdr.ReadBytes(CInt(incfieldId1stFound))

            If Not TestSxOutGprecSource(bufferTest) Then
                Return False
            End If

            ' Success - the block matches
            section.SetVersion(36 + CInt(incfieldId1stFound) + CInt(incsFieldId1stFound))
            ' For timestamp 256 with sizes 40 and 8, 40 bytes are read from offset 292 and, on a
            ' match, SetVersion receives 84.
            Return True

        End If

    End Function

End Class
