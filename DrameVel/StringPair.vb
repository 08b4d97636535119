''' <summary>
''' Holds two strings that the constructor sets through the same setters callers use. Neither value
''' is checked, so either may be Nothing or empty.
''' </summary>
Friend NotInheritable Class StringPair

    Private _first As String
    Private _second As String

    Public Sub New(first As String, second As String)
        SetFirst(first)
        SetSecond(second)
    End Sub

    Public Function GetFirst() As String
        Return Me._first
    End Function

    Public Sub SetFirst(value As String)
        Me._first = value
    End Sub

    Public Function GetSecond() As String
        Return Me._second
    End Function

    Public Sub SetSecond(value As String)
        Me._second = value
    End Sub

End Class
