''' <summary>
''' Abstract source whose subclasses return one byte on each call.
''' </summary>
Friend MustInherit Class ByteProvider

    Public MustOverride Function NextByte() As Byte

End Class
