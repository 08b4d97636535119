Imports System.IO
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Serialization

''' <summary>
''' Reads the metadata of one Firefox cache2 entry, found at its header: the big-endian version, fetch
''' count, last fetched, last modified, frecency, expiration time and key size, from version 2 on the
''' flags, then the key (the URL with its context prefix) and its elements, pairs of
''' null-terminated names and values.
''' </summary>
Friend NotInheritable Class EntryExporter
    Inherits RecordReader

    Private Const MaxKeySize As Integer = 65536
    Private Const MaxElementsSize As Integer = 65536

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal size As Long, ByVal version As Integer, ByVal persistence As DictionaryPersistence)
        _offset2 = offset
        _size = size
        _count = version
        _reader2 = reader
        _context = persistence
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ReadEntry()
    End Sub

    Private Sub ReadEntry()
        Dim values As New Dictionary(Of Integer, Object)()
        Dim fields As UInteger() = ReadHeader(_reader2, _offset2)
        If fields Is Nothing Then
            _isValid = False
            Return
        End If
        For index As Integer = 0 To fields.Length - 1
            values.Add(index + 2, fields(index))
        Next

        ' The key and its terminating zero follow the header; the elements come after them.
        Dim key As Byte() = _reader2.ReadBytes(CInt(fields(6)))
        _reader2.ReadByte()
        values.Add(10, Text.Encoding.UTF8.GetString(key))
        Dim elements As New Dictionary(Of String, String)()
        Dim parts As String() = Text.Encoding.UTF8.GetString(_reader2.ReadBytes(MaxElementsSize)).Split(ChrW(0))
        For index As Integer = 0 To parts.Length - 2 Step 2
            If parts(index).Length = 0 OrElse Not IsPrintable(parts(index)) OrElse Not IsPrintable(parts(index + 1)) Then
                Exit For
            End If
            elements(parts(index)) = parts(index + 1)
        Next
        If elements.Count > 0 Then
            values.Add(11, elements)
        End If
        _context.StoreBytes(DictionarySerializer.Serialize(values), _offset2)
    End Sub

    ''' <summary>
    ''' Takes a hit only when an entry header starts there; its size with the key becomes the
    ''' descriptor's version.
    ''' </summary>
    Public Shared Function TryExport(ByVal reader As BinaryReader, ByVal match As Match, ByVal descriptor As ArtifactDescriptor) As Boolean
        Try
            Dim fields As UInteger() = ReadHeader(reader, descriptor.GetTimestamp())
            If fields Is Nothing Then
                Return False
            End If
            descriptor.SetVersion(fields.Length * 4 + CInt(fields(6)) + 1)
            Return True
        Catch ex As IOException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The header fields, or Nothing when the version is not 1 to 3, the key size is out of range
    ''' or the key does not end with a zero byte. The reader is left at the key.
    ''' </summary>
    Private Shared Function ReadHeader(ByVal reader As BinaryReader, ByVal offset As Long) As UInteger()
        If offset < 0L OrElse offset + 32L > reader.BaseStream.Length Then
            Return Nothing
        End If
        reader.BaseStream.Seek(offset, SeekOrigin.Begin)
        Dim version As UInteger = ReadBigEndian(reader)
        If version < 1UI OrElse version > 3UI Then
            Return Nothing
        End If
        Dim fields(If(version = 1UI, 6, 7)) As UInteger
        fields(0) = version
        For index As Integer = 1 To fields.Length - 1
            fields(index) = ReadBigEndian(reader)
        Next
        Dim keyStart As Long = reader.BaseStream.Position
        If fields(6) = 0UI OrElse fields(6) > MaxKeySize OrElse keyStart + fields(6) >= reader.BaseStream.Length Then
            Return Nothing
        End If
        reader.BaseStream.Seek(keyStart + fields(6), SeekOrigin.Begin)
        If reader.ReadByte() <> 0 Then
            Return Nothing
        End If
        reader.BaseStream.Seek(keyStart, SeekOrigin.Begin)
        Return fields
    End Function

    Private Shared Function ReadBigEndian(ByVal reader As BinaryReader) As UInteger
        Dim bytes As Byte() = reader.ReadBytes(4)
        Return (CUInt(bytes(0)) << 24) Or (CUInt(bytes(1)) << 16) Or (CUInt(bytes(2)) << 8) Or bytes(3)
    End Function

    Private Shared Function IsPrintable(ByVal text As String) As Boolean
        For Each character As Char In text
            If Char.IsControl(character) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
