' Parses a drive entry. TryRead reads a 16-bit length and rejects short entries. It then reads
' flags, a four-byte drive name in the given encoding, the total size, the free space and a 16-bit
' signature, followed by a class identifier when the signature calls for one. Exceptions are
' passed to DataFormat.ProcessingError and make TryRead return False.
Namespace Shell
Public Class IDDrive
    Implements IBinaryTryReadable,
               IIDDrive
    Private _encoding As System.Text.Encoding
    Sub New(encoding As Text.Encoding)
        Me._encoding = encoding
    End Sub
    Private _Flags As Byte
    Public ReadOnly Property Flags As Byte
        Get
            Return Me._Flags
        End Get
    End Property

    Private _DriveName As String
    Public ReadOnly Property DriveName As String
        Get
            Return Me._DriveName
        End Get
    End Property

    Private _Size As UInt64
    Public ReadOnly Property Size As UInt64
        Get
            Return Me._Size
        End Get
    End Property

    Private _FreeSpace As UInt64
    Public ReadOnly Property FreeSpace As UInt64
        Get
            Return Me._FreeSpace
        End Get
    End Property

    Private _Signature As UInt16
    Public ReadOnly Property Signature As UInt16
        Get
            Return Me._Signature
        End Get
    End Property

    Private _ClsId As Guid?
    Public ReadOnly Property ClsId As Guid? Implements IIDDrive.ClsId
        Get
            Return Me._ClsId
        End Get
    End Property

    Public Function TryRead(reader As IO.BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
        Try
            Dim length As UInt16 = reader.ReadUInt16()

            ' 0x19 is 25, the sum of the length (2), flags (1), name (4), size (8), free space (8)
            ' and signature (2). When Requires returns True, TryRead returns False before any
            ' field is read.
            If DataFormat.Requires(length >= &H19,
                                   $"Value ({CInt(length)}) doesn't meet the minimum item length ({&H19})",
                                   NameOf(IDDrive),
                                   NameOf(TryRead)) Then
                Return False
            End If

            Me._Flags = reader.ReadByte()
            ' The name occupies a fixed four bytes, so trailing NUL padding is trimmed. For
            ' example, "C:\" followed by one NUL becomes "C:\".
            Me._DriveName = reader.ReadAnsiString(4, Me._encoding).TrimEnd(Convert.ToChar(0))
            Me._Size = reader.ReadUInt64()
            Me._FreeSpace = reader.ReadUInt64()
            Me._Signature = reader.ReadUInt16()

            ' Both bytes must be 0x01, so only the signature 0x0101 reads a GUID. For example,
            ' 0x0100 leaves ClsId as Nothing.
            If (Me._Signature And &HFF00) = &H100 AndAlso (Me._Signature And &HFF) = &H1 Then '1 is Cls ID
                Me._ClsId = reader.ReadGuid
            End If
            Return True
        Catch ex As Exception
            DataFormat.ProcessingError(ex, NameOf(IDDrive), NameOf(TryRead))
            Return False
        End Try
    End Function
End Class
End Namespace
