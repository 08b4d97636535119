' Parses a size-prefixed drive entry: after the 16-bit size come two unstored fields, flags, a
' 4-byte drive name in the constructor's encoding, total size, free space, a 16-bit signature and
' an optional class GUID. The Finally block moves the stream to the end of the entry, so entries
' can be read one after another.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class DriveItemData
        Implements IBinaryTryReadable
        Implements IIDDrive

        Public Const DriveItemSignature As UInteger = &HF5A6B710UI

        Private ReadOnly _encoding As Text.Encoding

        Public Sub New(encoding As Text.Encoding)
            Me._encoding = encoding
        End Sub

        Private _flags As Byte
        Public ReadOnly Property Flags As Byte
            Get
                Return _flags
            End Get
        End Property

        Private _driveName As String
        Public ReadOnly Property DriveName As String
            Get
                Return _driveName
            End Get
        End Property

        Private _size As ULong
        Public ReadOnly Property Size As ULong
            Get
                Return _size
            End Get
        End Property

        Private _freeSpace As ULong
        Public ReadOnly Property FreeSpace As ULong
            Get
                Return _freeSpace
            End Get
        End Property

        Private _signature As UShort
        Public ReadOnly Property Signature As UShort
            Get
                Return _signature
            End Get
        End Property

        Private _classId As Guid?
        Public ReadOnly Property ClsId As Guid? Implements IIDDrive.ClsId
            Get
                Return _classId
            End Get
        End Property

        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead

            ' The prefix is read outside the Try, so a failure here reaches the caller. Because
            ' offset is taken after the prefix, the size counts only the bytes that follow it.
            Dim size As UShort = reader.ReadUInt16()
            Dim offset As Long = reader.BaseStream.Position

            Try
                If Not reader.CanRead(CInt(size)) Then Return False

                ' These two fields are consumed but not stored.
                reader.ReadUInt32() 'size
                reader.ReadUInt16() 'signature
                _flags = reader.ReadByte() 'flags
                ' Four bytes are decoded with the constructor's encoding, and trailing NULs are
                ' removed.
                _driveName = reader.ReadAnsiString(4, _encoding).TrimEnd(Convert.ToChar(0))
                _size = reader.ReadUInt64()
                _freeSpace = reader.ReadUInt64()
                _signature = reader.ReadUInt16()

                ' Both bytes must equal 1, so only &H0101 reads a GUID; &H0102 leaves ClsId as
                ' Nothing.
                If (_signature And &HFF00US) = &H100US AndAlso (_signature And &HFFUS) = 1 Then
                    _classId = reader.ReadGuid()
                End If
                Return True
            Catch
                Return False
            Finally
                ' Moves by the declared size rather than by the bytes parsed, so the next entry
                ' starts in the right place even after a failure or unread trailing data.
                reader.BaseStream.Position = offset + CInt(size)
            End Try

        End Function
    End Class
End Namespace
