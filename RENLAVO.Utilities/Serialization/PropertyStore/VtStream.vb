' Reads a named stream entry: a length-prefixed UTF-16 name, then a length-prefixed data block,
' with both lengths rounded up to multiples of 4 through TypedPropertyValue.Get4ByteAlignedValue.
' The data block is exposed both as a SubStream view over the underlying stream and as a byte
' copy.
Imports Newtonsoft.Json
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Serialization.PropertyStore
    Public Class VtStream
        Implements IBinaryTryReadable

        Private _dataStream As SubStream
        ''' <summary>
        ''' JsonIgnore keeps the stream view out of Json.NET output, while Data carries the bytes.
        ''' </summary>
        <JsonIgnore()> _
        Public ReadOnly Property DataStream As SubStream
            Get
                Return _dataStream
            End Get
        End Property

        Private _data As Byte()
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        Private _name As String
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try

                ' The prefix is rounded up before reading, so a 10-byte name reads 12 bytes; the
                ' padding NULs are trimmed after decoding.
                Dim nameLength = TypedPropertyValue.Get4ByteAlignedValue(reader.ReadInt32())
                If Not reader.CanRead(nameLength) Then Return False

                Dim nameBytes = reader.ReadBytes(nameLength)
                _name = Text.Encoding.Unicode.GetString(nameBytes).Trim(Convert.ToChar(0))

                Dim streamLength = TypedPropertyValue.Get4ByteAlignedValue(reader.ReadInt32())
                ' When the data length cannot be read, DataStream and Data stay Nothing, yet True
                ' is still returned.
                If reader.CanRead(streamLength) Then
                    _dataStream = New SubStream(reader.BaseStream, reader.BaseStream.Position, streamLength)
                    _data = _dataStream.ToArray()
                End If

            Catch
                Return False
            End Try

            Return True
        End Function

    End Class
End Namespace
