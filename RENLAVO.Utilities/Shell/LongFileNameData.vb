' Reads a long-name extension block from a reader over the whole item, starting at the offset
' given to the constructor. TryRead checks a fixed signature, takes the created and accessed DOS
' timestamps, then follows a relative offset to the Unicode long name.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    <DebuggerDisplay("Name = {Name}")>
    Public Class LongFileNameData
        Implements IBinaryTryReadable
        Private ReadOnly _offset As Long
        Private _accessed As DateTime
        Private _created As DateTime
        Private _name As String
        Private _version As Integer
        Public Sub New(offset As Long)
            _offset = offset
        End Sub
        Public ReadOnly Property Accessed As DateTime
            Get
                Return _accessed
            End Get
        End Property
        Public ReadOnly Property Created As DateTime
            Get
                Return _created
            End Get
        End Property
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Version As Integer
            Get
                Return _version
            End Get
        End Property
        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            If reader Is Nothing Then Throw New ArgumentNullException(StringTable.qj(177667939))
            Try
                reader.BaseStream.Position = _offset
                _version = reader.ReadInt16
                ' Layout from _offset: the version Int16 at +0, the signature at +2, created at
                ' +6, accessed at +10 and the name offset at +14. Any other signature value
                ' rejects the block.
                If reader.ReadInt32 <> &HBEEF0004 Then Return False
                _created = DateConverter.FromWinDos(reader.ReadUInt32)
                _accessed = DateConverter.FromWinDos(reader.ReadUInt32)
                Dim num As Short = reader.ReadInt16
                ' The name offset counts from two bytes before _offset: with _offset 60 and num
                ' 20, the name is read from position 78.
                reader.BaseStream.Position = _offset - 2 + num
                _name = reader.ReadNullTerminatedUnicodeString
                Return True
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
