' Holds a URL-query hidden item by copying the identifier's bytes into Data without parsing them.
' TryRead returns False only if reading those bytes throws.
Namespace Shell
Public Class HiddenItemUrlQuery
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub
    Private _Data As Byte()
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._Data
        End Get
    End Property
    Public Overrides Function TryRead() As Boolean
        Try
            Me._Data = Me._hiddenItemId.Data
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
