Imports System.IO

Partial Public Class SubStream

    ''' <summary>
    ''' Reads from the parent at startPosition + Position, never past Length. The parent's
    ''' position is left after the bytes read.
    ''' </summary>
    Public Overrides Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
        Dim available As Long = _length - _position
        If available <= 0 Then Return 0
        containingStream.Position = startPosition + _position
        Dim bytesRead As Integer = containingStream.Read(buffer, offset, CInt(Math.Min(count, available)))
        _position += bytesRead
        Return bytesRead
    End Function

    ''' <summary>
    ''' The whole range as an array, read from its start; Position is left at the end.
    ''' </summary>
    Public Function ToArray() As Byte()
        Dim data(CInt(_length) - 1) As Byte
        _position = 0
        Dim total As Integer = 0
        Do While total < data.Length
            Dim count As Integer = Read(data, total, data.Length - total)
            If count = 0 Then Exit Do
            total += count
        Loop
        Return data
    End Function

End Class
