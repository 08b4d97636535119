' Provides a condition check that reports whether a requirement failed, and an error hook taking
' an exception with caller details.
Imports System.Runtime.CompilerServices
Public Class DataFormat
    ''' <summary>
    ''' Returns the negation, so Requires(x &gt; 0) is True when x is zero or negative.
    ''' </summary>
    Public Shared Function Requires(condition As Boolean, Optional message As String = Nothing, <CallerMemberName> Optional memberName As String = Nothing, <CallerFilePath> Optional sourcefilePath As String = Nothing) As Boolean
        Dim result = condition
        Return Not result
    End Function

    Public Shared Sub ProcessingError(ex As Exception, <CallerMemberName> Optional memberName As String = Nothing, <CallerFilePath> Optional sourcefilePath As String = Nothing)
    End Sub
End Class
