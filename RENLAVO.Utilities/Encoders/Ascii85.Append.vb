Imports System.Text

Namespace Encoders
Partial Public Class Ascii85

    ''' <summary>
    ''' Appends one character and starts a new line once _MaxLineLength characters stand on the
    ''' current one.
    ''' </summary>
    Private Sub Append(sb As StringBuilder, c As Char)
        sb.Append(c)
        _count += 1
        If _count >= _MaxLineLength Then
            sb.Append(ControlChars.Lf)
            _count = 0
        End If
    End Sub

    ''' <summary>
    ''' Appends a mark, first starting a new line when it would not fit on the current one.
    ''' </summary>
    Private Sub AppendString(sb As StringBuilder, s As String)
        If _count + s.Length > _MaxLineLength Then
            sb.Append(ControlChars.Lf)
            _count = 0
        End If
        sb.Append(s)
        _count += s.Length
    End Sub

End Class
End Namespace
