''' <summary>
''' Four shared, mutable byte arrays with no initializers, so each is Nothing until assigned.
''' </summary>
Friend NotInheritable Class EmbeddedBlobs
    Public Shared HeaderBlob As Byte()
    Public Shared BodyBlob As Byte()
    Public Shared FooterBlob As Byte()
    Public Shared TrailerBlob As Byte()
End Class
