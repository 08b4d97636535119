' Packs three byte arrays into one Base64 string and unpacks such a string back into the three
' parts. Packing concatenates the arrays in order. Unpacking takes the first 16 bytes as the first
' part, the next 8 as the second and the rest as the third. A round trip therefore keeps the parts
' only when they were 16 and 8 bytes long.
Imports System.IO

Friend NotInheritable Class PackedBlob

    Public Sub New(salt As Byte(), iv As Byte(), encrypted As Byte())
        Me._salt = salt
        Me._iv = iv
        Me._encrypted = encrypted
        CreateData()
    End Sub

    Public Sub New(data As String)
        Me._data = data
        SplitData()
    End Sub

    Public Function GetThirdPart() As Byte()
        Return Me._encrypted
    End Function

    Public Function GetFirstPart() As Byte()
        Return Me._salt
    End Function

    Public Function GetSecondPart() As Byte()
        Return Me._iv
    End Function

    Public Function GetEncodedData() As String
        Return Me._data
    End Function

    Private Sub CreateData()
        ' Write bytes to dest MemoryStream
        Using ms As New MemoryStream()
            ' Example: 16 + 8 + 32 bytes make 56 bytes, which Base64 encodes as 76 characters.
            ms.Write(Me._salt, 0, Me._salt.Length)
            ms.Write(Me._iv, 0, Me._iv.Length)
            ms.Write(Me._encrypted, 0, Me._encrypted.Length)

            ' Convert to base64 string and store in _data
            Dim memoryString As String = Convert.ToBase64String(ms.ToArray())
            Me._data = memoryString
        End Using
    End Sub

    Private Sub SplitData()
        ' Convert Base64 back to a byte array
        Using ms As New MemoryStream(Convert.FromBase64String(Me._data))
            Using reader As New BinaryReader(ms)
                ' Read salt and iv from MemoryStream 
                Me._salt = reader.ReadBytes(16)
                Me._iv = reader.ReadBytes(8)
                Me._encrypted = reader.ReadBytes(CInt(reader.BaseStream.Length - reader.BaseStream.Position))
            End Using
        End Using
    End Sub

    ' Byte arrays
    Private _encrypted As Byte()
    Private _salt As Byte()
    Private _iv As Byte()

    ' String containing above byte arrays
    Private _data As String

End Class
