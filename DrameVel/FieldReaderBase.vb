Imports System.IO

''' <summary>
''' Base of the readers of one fixed-layout entry. A reader that fails sets Enabled instead of
''' throwing, and its fields keep their defaults.
''' </summary>
Friend MustInherit Class FieldReaderBase

    Private _enabled As Boolean

    ''' <summary>
    ''' True when reading the entry failed.
    ''' </summary>
    Public Function IsEnabled() As Boolean
        Return _enabled
    End Function

    Protected Sub SetEnabled(value As Boolean)
        _enabled = value
    End Sub

    ''' <summary>
    ''' Reads length bytes of UTF-16 little-endian text and drops the terminating null characters.
    ''' </summary>
    Protected Function ReadUnicodeText(reader As BinaryReader, length As Long) As String
        If length <= 0L Then
            Return String.Empty
        End If
        Return Text.Encoding.Unicode.GetString(reader.ReadBytes(CInt(length))).TrimEnd(ChrW(0))
    End Function

    ''' <summary>
    ''' Reads length bytes, or gives Nothing for an empty field.
    ''' </summary>
    Protected Function ReadOptionalBytes(reader As BinaryReader, length As Integer) As Byte()
        If length <= 0 Then
            Return Nothing
        End If
        Return reader.ReadBytes(length)
    End Function

End Class
