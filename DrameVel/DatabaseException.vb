''' <summary>
''' A failure of the hits database, with the SQLite error inside.
''' </summary>
Friend NotInheritable Class DatabaseException
    Inherits Exception

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
