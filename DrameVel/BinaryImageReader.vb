Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Reads one entry file of the Chromium simple cache: a 24-byte header (magic 0xFCFB6D1BA7725C30,
''' version, key length, key hash, padding), the key (the URL), then the entry's first data stream up to its
''' end record (magic 0xF4FA6F45970D41D8, flags, CRC-32 and size of the stream). All numbers are
''' little-endian.
''' </summary>
Friend NotInheritable Class BinaryImageReader

    Private Const HeaderMagic As ULong = &HFCFB6D1BA7725C30UL
    Private Const EndMagic As ULong = &HF4FA6F45970D41D8UL
    Private Const MaxKeyLength As Integer = 65536
    Private Const MaxStreamSize As Integer = 16777216

    Private _failed As Boolean = True
    Private _version As UInteger
    Private _size As UInteger
    Private _flags As UInteger
    Private _body As String
    Private _checksum As UInteger
    Private _payload As Byte()

    ''' <summary>
    ''' keyLength is the key length the search found at this offset.
    ''' </summary>
    Public Sub New(reader As BinaryReader, offset As Long, keyLength As Integer)
        reader.BaseStream.Seek(offset, SeekOrigin.Begin)
        If reader.ReadUInt64() <> HeaderMagic Then
            Return
        End If
        _version = reader.ReadUInt32()
        Dim length As UInteger = reader.ReadUInt32()
        reader.ReadUInt64()
        If length = 0UI OrElse length > MaxKeyLength OrElse (keyLength > 0 AndAlso length <> keyLength) Then
            Return
        End If
        _body = Text.Encoding.UTF8.GetString(reader.ReadBytes(CInt(length)))

        ' The first stream runs from the key to the first end record after it.
        Dim streamStart As Long = reader.BaseStream.Position
        Dim marker As Byte() = BitConverter.GetBytes(EndMagic)
        Dim data As Byte() = reader.ReadBytes(CInt(Math.Min(reader.BaseStream.Length - streamStart, MaxStreamSize + 20L)))
        For position As Integer = 0 To data.Length - 20
            If data(position) = marker(0) AndAlso BitConverter.ToUInt64(data, position) = EndMagic Then
                _flags = BitConverter.ToUInt32(data, position + 8)
                _checksum = BitConverter.ToUInt32(data, position + 12)
                _size = BitConverter.ToUInt32(data, position + 16)
                If _size = position Then
                    _payload = New Byte(position - 1) {}
                    Array.Copy(data, _payload, position)
                    _failed = False
                End If
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' False when the entry did not read: a wrong magic, an implausible key or no matching end record.
    ''' </summary>
    Public Function IsValid() As Boolean
        Return Not _failed
    End Function

    Public Function GetVersion() As UInteger
        Return _version
    End Function

    Public Function GetSize() As UInteger
        Return _size
    End Function

    Public Function GetFlags() As UInteger
        Return _flags
    End Function

    ''' <summary>
    ''' The entry's key, which is its URL.
    ''' </summary>
    Public Function GetBody() As String
        Return _body
    End Function

    Public Function GetChecksum() As UInteger
        Return _checksum
    End Function

    Public Function GetPayload() As Byte()
        Return _payload
    End Function

    ''' <summary>
    ''' Takes a hit only when a simple cache header starts there; its key length becomes the
    ''' descriptor's version for the parser.
    ''' </summary>
    Public Shared Function TryReadSection(reader As BinaryReader, match As Match, descriptor As ArtifactDescriptor) As Boolean
        Try
            reader.BaseStream.Seek(descriptor.GetTimestamp(), SeekOrigin.Begin)
            If reader.ReadUInt64() <> HeaderMagic Then
                Return False
            End If
            reader.ReadUInt32()
            Dim length As UInteger = reader.ReadUInt32()
            If length = 0UI OrElse length > MaxKeyLength Then
                Return False
            End If
            descriptor.SetVersion(CInt(length))
            Return True
        Catch ex As IOException
            Return False
        End Try
    End Function

End Class
