Imports System.IO

''' <summary>
''' The 4-byte header of an ESE data record: the last fixed column id, the last variable column id
''' and the offset of the variable data from the record start.
''' </summary>
Friend NotInheritable Class RecordHeader
    Implements RENLAVO.Utilities.IBinaryReadable

    Private Const HeaderSize As Integer = 4

    Private ReadOnly _offset As Long
    Private _lastFixedColumn As Byte
    Private _lastVariableColumn As Byte
    Private _variableDataOffset As Integer

    Public Sub New(offset As Long)
        _offset = offset
    End Sub

    Public Function GetOffset() As Long
        Return _offset
    End Function

    ''' <summary>
    ''' The header's own size; the fixed column data follows it.
    ''' </summary>
    Public Function GetSize() As Integer
        Return HeaderSize
    End Function

    ''' <summary>
    ''' The offset of the variable data from the record start.
    ''' </summary>
    Public Function GetLength() As Integer
        Return _variableDataOffset
    End Function

    ''' <summary>
    ''' The last variable column id (128 and up); 127 or less when the record has none.
    ''' </summary>
    Public Function GetFlags() As Byte
        Return _lastVariableColumn
    End Function

    ''' <summary>
    ''' The last fixed column id, which tells which version of the fixed layout the record has.
    ''' </summary>
    Public Function GetVersion() As Byte
        Return _lastFixedColumn
    End Function

    Public Sub ReadFrom(reader As BinaryReader) Implements RENLAVO.Utilities.IBinaryReadable.ReadFrom
        reader.BaseStream.Seek(_offset, SeekOrigin.Begin)
        _lastFixedColumn = reader.ReadByte()
        _lastVariableColumn = reader.ReadByte()
        _variableDataOffset = reader.ReadUInt16()
    End Sub

End Class
