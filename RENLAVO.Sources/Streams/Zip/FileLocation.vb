Namespace Streams.Zip

    ''' <summary>
    ''' Where an offset of a ZipStream lies: the archive file that holds it, and the offset within
    ''' that file.
    ''' </summary>
    Public Class FileLocation

        Public Sub New(filePath As String, offset As Long)
            Me.FilePath = filePath
            Me.Offset = offset
        End Sub

        Public ReadOnly Property FilePath As String

        Public ReadOnly Property Offset As Long

    End Class

End Namespace
