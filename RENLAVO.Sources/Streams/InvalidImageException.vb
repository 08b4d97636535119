Namespace Streams

    ''' <summary>
    ''' Raised when an image file or its naming does not follow the image format.
    ''' </summary>
    Public Class InvalidImageException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

    End Class

End Namespace
