Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Reads the PE headers and the certificate table of the file the assembly was loaded from. It
''' extracts the signing time and computes a SHA-1 over the file, skipping the checksum and the
''' certificate directory entry as Authenticode hashing does. IsValid is False when any step fails.
''' </summary>
Friend NotInheritable Class AssemblyFingerprint

#Region "Members"

    Private _intBytesRead As Integer
    Private _intSymbolTableOffset As Integer
    Private _intCertificateOffset As Integer
    Private _intCertificateSize As Integer

    Private ReadOnly _encNoCulture As Encoding

    Private ReadOnly _abtBuffer As Byte()

    Private ReadOnly _strassemblyFile As String

    Private _bolValid As Boolean
    Private _intPeHeaderOffset As Integer

    Private ReadOnly _abtPublicKey As Byte()
    Private ReadOnly _abtPublicKeyToken As Byte()

    Private ReadOnly _strPatternKey As String

    Private _abtHash As Byte()

    Private _dtSigningTime As DateTime

#End Region 'Members.

#Region "Constructors"

    Public Sub New(asm As Assembly)

        ' Code page 1252 maps each byte to exactly one character, so a regex match index in the
        ' decoded text equals the byte offset.
        _encNoCulture = Encoding.GetEncoding(1252)
        _strassemblyFile = String.Empty
        _strPatternKey = StringResources2.GetString(-1982322940)
        _dtSigningTime = DateTime.MinValue

        _bolValid = True

        ' Location is empty for an assembly loaded from bytes, so such an assembly ends up
        ' invalid.
        _strassemblyFile = asm.Location
        If String.IsNullOrEmpty(_strassemblyFile) OrElse Not File.Exists(_strassemblyFile) Then
            _bolValid = False

            Return
        End If

        _abtPublicKey = asm.GetName().GetPublicKey()
        _abtPublicKeyToken = asm.GetName().GetPublicKeyToken()
        If _abtPublicKeyToken Is Nothing Then
            _bolValid = False

            Return
        End If

        ' Only the first 4096 bytes are kept. The later header reads index into this buffer.
        _abtBuffer = New Byte(4095) {}

        ' FileShare.ReadWrite lets the file open even while another handle has it open for
        ' writing.
        Using fs = New FileStream(_strassemblyFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            sbcReadAssemblyFile(fs)
        End Using

    End Sub

#End Region 'Constructors.

#Region "Methods"

    ''' <summary>
    ''' Nothing when construction stopped before hashing or the final read came up short.
    ''' </summary>
    Public Function GetHash() As Byte()
        Return _abtHash
    End Function

    Public Function IsValid() As Boolean
        Return _bolValid
    End Function

    Public Function GetPublicKey3() As Byte()
        Return _abtPublicKey
    End Function

    Public Function GetPublicKeyToken3() As Byte()
        Return _abtPublicKeyToken
    End Function

    Public Function GetCliHeaderOffset() As Integer
        Return _intCertificateOffset
    End Function

    Public Function GetTimestamp() As DateTime
        Return _dtSigningTime
    End Function

    ''' <summary>
    ''' Returns the index of the decrypted pattern in the certificate bytes, or -1 if it is not
    ''' found. The pattern is decrypted on every call.
    ''' </summary>
    Private Function sfcFindCultureOffset(hashBuffer As Byte()) As Long

        Dim text As String = _encNoCulture.GetString(hashBuffer)
        Dim strPattern As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982322843), _strPatternKey)
        Dim match As Match = Regex.Match(text, strPattern)
        Dim lngResult As Long

        If match.Success Then
            lngResult = match.Index
        Else
            lngResult = -1L
        End If

        Return lngResult

    End Function

    Private Function sfcComputeHash(fs As FileStream) As Byte()

        Dim lngRemaining As Long
        Dim intPadding As Integer
        Dim intOffset As Integer

        Using sha1Hasher As SHA1Managed = New SHA1Managed()
            ' Continues after the bytes already in _abtBuffer, because sfcReadVS has moved the
            ' stream.
            fs.Position = _intBytesRead
            intPadding = 0

            If _intCertificateOffset > 0 Then
                ' If the certificate table starts inside the buffered bytes, hashing stops at it
                ' and no more data is read.
                If _intCertificateOffset < _intBytesRead Then
                    _intBytesRead = _intCertificateOffset
                    lngRemaining = 0L
                Else
                    lngRemaining = _intCertificateOffset - _intBytesRead
                End If
            ElseIf _intSymbolTableOffset > 0 Then
                _abtBuffer(_intPeHeaderOffset + 12) = 0
                _abtBuffer(_intPeHeaderOffset + 13) = 0
                _abtBuffer(_intPeHeaderOffset + 14) = 0
                _abtBuffer(_intPeHeaderOffset + 15) = 0
                _abtBuffer(_intPeHeaderOffset + 16) = 0
                _abtBuffer(_intPeHeaderOffset + 17) = 0
                _abtBuffer(_intPeHeaderOffset + 18) = 0
                _abtBuffer(_intPeHeaderOffset + 19) = 0
                If _intSymbolTableOffset < _intBytesRead Then
                    _intBytesRead = _intSymbolTableOffset
                    lngRemaining = 0L
                Else
                    lngRemaining = _intSymbolTableOffset - _intBytesRead
                End If
            Else
                intPadding = CInt(fs.Length And 7L)
                If intPadding > 0 Then
                    intPadding = 8 - intPadding
                End If
                lngRemaining = fs.Length - _intBytesRead
            End If

            ' PE32 offsets from the PE signature: +88 is the 4-byte checksum and +152 is the
            ' 8-byte certificate table entry. Bytes +92 to +151 (60 bytes) are hashed, and hashing
            ' resumes at +160.
            intOffset = _intPeHeaderOffset + 88
            sha1Hasher.TransformBlock(_abtBuffer, 0, intOffset, _abtBuffer, 0)
            intOffset += 4
            sha1Hasher.TransformBlock(_abtBuffer, intOffset, 60, _abtBuffer, intOffset)
            intOffset += 68

            If lngRemaining = 0L Then
                sha1Hasher.TransformFinalBlock(_abtBuffer, intOffset, _intBytesRead - intOffset)
            Else
                ' The header bytes are hashed before the loop below overwrites _abtBuffer with
                ' file data.
                sha1Hasher.TransformBlock(_abtBuffer, intOffset, _intBytesRead - intOffset, _abtBuffer, intOffset)
                ' Splits the rest into 4096-byte blocks. For example, 10000 bytes gives 2 full
                ' blocks and 1808 left over. 8192 bytes gives 1 full block and a full 4096-byte
                ' last block, so the last read is never empty.
                Dim lngBlocks As Long = lngRemaining >> 12
                Dim intLastBlock As Integer = CInt(lngRemaining - (lngBlocks << 12))
                If intLastBlock = 0 Then
                    lngBlocks -= 1
                    intLastBlock = 4096
                End If
                ' This is "while lngBlocks-- > 0": Max returns the value before the decrement, so
                ' the body runs exactly lngBlocks times.
                While System.Math.Max(System.Threading.Interlocked.Decrement(lngBlocks), lngBlocks + 1) > 0
                    fs.Read(_abtBuffer, 0, _abtBuffer.Length)
                    sha1Hasher.TransformBlock(_abtBuffer, 0, _abtBuffer.Length, _abtBuffer, 0)
                End While
                If fs.Read(_abtBuffer, 0, intLastBlock) <> intLastBlock Then
                    Return Nothing
                End If
                If intPadding > 0 Then
                    sha1Hasher.TransformBlock(_abtBuffer, 0, intLastBlock, _abtBuffer, 0)
                    sha1Hasher.TransformFinalBlock(New Byte(intPadding - 1) {}, 0, intPadding)
                Else
                    sha1Hasher.TransformFinalBlock(_abtBuffer, 0, intLastBlock)
                End If
            End If
            Return sha1Hasher.Hash
        End Using

    End Function

    Private Function sfcComputeHashRSA(fs As FileStream) As Byte()

        ' The first 8 bytes of the certificate table are the WIN_CERTIFICATE length, revision and
        ' type. A size of 8 or less leaves no data.
        If _intCertificateSize <= 8 Then
            Return Nothing
        End If

        ' An upper bound of size - 9 gives size - 8 elements.
        Dim strhashBuffer As Byte() = New Byte(_intCertificateSize - 9) {}

        fs.Position = _intCertificateOffset + 8
        fs.Read(strhashBuffer, 0, strhashBuffer.Length)

        Return strhashBuffer

    End Function

    ''' <summary>
    ''' Parses YYMMDDHHMMSS, with years mapped to 2000–2099. A non-numeric pair parses as 0. A month
    ''' or day of 0 makes the constructor throw, which returns MinValue, but a 0 hour, minute or
    ''' second is accepted. The Kind is Unspecified.
    ''' </summary>
    Private Function sfcFormatVS(strDateTime As String) As DateTime

        If String.IsNullOrEmpty(strDateTime) OrElse strDateTime.Length <> 12 Then
            Return DateTime.MinValue
        End If

        Dim intYear As Integer
        Integer.TryParse(strDateTime.Substring(0, 2), intYear)
        intYear += 2000
        Dim intMonth As Integer
        Integer.TryParse(strDateTime.Substring(2, 2), intMonth)
        Dim intDay As Integer
        Integer.TryParse(strDateTime.Substring(4, 2), intDay)
        Dim intHour As Integer
        Integer.TryParse(strDateTime.Substring(6, 2), intHour)
        Dim intMinute As Integer
        Integer.TryParse(strDateTime.Substring(8, 2), intMinute)
        Dim intSeconds As Integer
        Integer.TryParse(strDateTime.Substring(10, 2), intSeconds)

        Try
            Return New DateTime(intYear, intMonth, intDay, intHour, intMinute, intSeconds)
        Catch
            Return DateTime.MinValue
        End Try

    End Function

    Private Function sfcReadVS(fs As FileStream) As DateTime

        Dim dtResult As DateTime = DateTime.MinValue

        Try
            Dim abtCertificate = sfcComputeHashRSA(fs)

            ' A Nothing buffer makes GetString throw, and the Catch turns that into MinValue.
            Dim lngMatchOffset = sfcFindCultureOffset(abtCertificate)
            If lngMatchOffset = -1 Then
                Return DateTime.MinValue
            End If
            Dim abtDateTime = New Byte(12) {}

            ' The match index counts from 8 bytes into the certificate table, so +23 lands 15
            ' bytes past the match. For example, a match at 100 reads from certificate offset +
            ' 123.
            fs.Position = _intCertificateOffset + lngMatchOffset + 23

            fs.Read(abtDateTime, 0, abtDateTime.Length)

            ' The 13th byte must be 'Z' (90), which ends a UTCTime value. Otherwise MinValue is
            ' kept.
            If abtDateTime(12) = 90 Then
                Dim strDateTime = _encNoCulture.GetString(abtDateTime, 0, 12)

                dtResult = sfcFormatVS(strDateTime)
            End If
        Catch
            Return DateTime.MinValue
        End Try

        Return dtResult

    End Function

    Private Sub sbcReadAssemblyFile(fs As FileStream)

        _intBytesRead = fs.Read(_abtBuffer, 0, _abtBuffer.Length)
        ' The DOS "MZ" signature, read little-endian.
        If BitConverter.ToUInt16(_abtBuffer, 0) <> 23117 Then
            _bolValid = False
            Return
        End If

        ' Offset 60 holds e_lfanew, the file offset of the PE signature.
        _intPeHeaderOffset = BitConverter.ToInt32(_abtBuffer, 60)

        If _intPeHeaderOffset > _intBytesRead Then
            _bolValid = False
            Return
        End If

        ' The "PE\0\0" signature.
        If BitConverter.ToUInt32(_abtBuffer, _intPeHeaderOffset) <> &H4550UL Then
            _bolValid = False
            Return
        End If

        ' In the PE32 layout, +152 and +156 hold the certificate table's file offset and size, and
        ' +12 holds PointerToSymbolTable.
        _intCertificateOffset = BitConverter.ToInt32(_abtBuffer, _intPeHeaderOffset + 152)
        _intCertificateSize = BitConverter.ToInt32(_abtBuffer, _intPeHeaderOffset + 156)
        _intSymbolTableOffset = BitConverter.ToInt32(_abtBuffer, _intPeHeaderOffset + 12)

        ' A file without a certificate table is invalid.
        If _intCertificateOffset = 0 OrElse _intCertificateSize = 0 Then
            _bolValid = False
            Return
        End If

        If _intCertificateOffset > fs.Length OrElse _intCertificateOffset + _intCertificateSize > fs.Length Then
            _bolValid = False
            Return
        End If

        ' This runs before hashing. It moves the stream but leaves _abtBuffer alone, and
        ' sfcComputeHash sets its own position.
        _dtSigningTime = sfcReadVS(fs)

        ' A missing signing time marks the file invalid, but the hash is still computed.
        If _dtSigningTime = DateTime.MinValue Then
            _bolValid = False
        End If

        _abtHash = sfcComputeHash(fs)

    End Sub

#End Region 'Methods.

End Class
