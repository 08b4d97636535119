Imports System.IO

Namespace Serialization.PropertyStore
    ''' <summary>
    ''' One serialized property storage: a 4-byte size, the "1SPS" version, a format id, then
    ''' property values until a value size of 0. Values are keyed by name when the format id is
    ''' the string-named set, else by their integer id. A storage size of 0 is the terminator of a
    ''' property store. The reader is left at the end of the storage.
    ''' </summary>
    Public Class SerializedPropertyStorage

        Public Const VersionSignature As UInteger = &H53505331UI
        Private Shared ReadOnly StringNamedFormatId As New Guid("D5CDD505-2E9C-101B-9397-08002B2CF9AE")

        Public ReadOnly Property TerminatorFound As Boolean
        Public ReadOnly Property FormatId As Guid
        Public ReadOnly Property Values As New Dictionary(Of String, Object)

        ''' <summary>
        ''' Throws InvalidDataException for a wrong version and EndOfStreamException for a
        ''' storage that runs past the stream.
        ''' </summary>
        Public Sub New(reader As BinaryReader, encoding As Text.Encoding)
            Dim start As Long = reader.BaseStream.Position
            Dim size As UInteger = reader.ReadUInt32()
            If size = 0 Then
                _TerminatorFound = True
                Return
            End If
            If start + size > reader.BaseStream.Length Then Throw New EndOfStreamException()
            If reader.ReadUInt32() <> VersionSignature Then Throw New InvalidDataException("Property storage version")
            _FormatId = New Guid(reader.ReadBytes(16))

            Do While reader.BaseStream.Position + 4 <= start + size
                Dim valueStart As Long = reader.BaseStream.Position
                Dim valueSize As UInteger = reader.ReadUInt32()
                If valueSize = 0 Then Exit Do
                Dim key As String
                If _FormatId = StringNamedFormatId Then
                    Dim nameSize As Integer = reader.ReadInt32()
                    reader.ReadByte()
                    key = Text.Encoding.Unicode.GetString(reader.ReadBytes(nameSize)).TrimEnd(ChrW(0))
                Else
                    key = reader.ReadUInt32().ToString()
                    reader.ReadByte()
                End If
                Dim value As New TypedPropertyValue(encoding.CodePage)
                Values(key) = If(value.TryRead(reader), value.Value, Nothing)
                reader.BaseStream.Position = valueStart + valueSize
            Loop
            reader.BaseStream.Position = start + size
        End Sub
    End Class
End Namespace
