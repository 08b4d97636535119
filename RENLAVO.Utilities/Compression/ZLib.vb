Imports System.IO
Imports System.IO.Compression

Namespace Compression
    ''' <summary>
    ''' Inflates zlib data (a 2-byte header, a deflate stream, a checksum) with the framework's
    ''' DeflateStream, so no native zlib library is needed.
    ''' </summary>
    Public Class ZLib

        ''' <summary>
        ''' The result always has originalLength bytes: shorter output leaves zeros at the end,
        ''' longer output is cut. Like zlib's uncompress, damaged data ends the inflate without an
        ''' error and keeps what came out before it.
        ''' </summary>
        Public Shared Function Decompress(source() As Byte, originalLength As Integer) As Byte()
            Dim result(originalLength - 1) As Byte
            Try
                Using inflater As New DeflateStream(New MemoryStream(source, 2, source.Length - 2), CompressionMode.Decompress)
                    Dim total As Integer = 0
                    Do While total < originalLength
                        Dim count As Integer = inflater.Read(result, total, originalLength - total)
                        If count = 0 Then Exit Do
                        total += count
                    Loop
                End Using
            Catch ex As InvalidDataException
            Catch ex As IOException
            End Try
            Return result
        End Function
    End Class
End Namespace
