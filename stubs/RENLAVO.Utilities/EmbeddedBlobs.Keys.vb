' Stand-in for the hidden keys that Cryptography.Hashing reads from EmbeddedBlobs: each key is a stable token (the field's name), not the hidden value.
Partial Friend NotInheritable Class EmbeddedBlobs

    Shared Sub New()
        HeaderBlob = Text.Encoding.ASCII.GetBytes(NameOf(HeaderBlob))
        BodyBlob = Text.Encoding.ASCII.GetBytes(NameOf(BodyBlob))
        FooterBlob = Text.Encoding.ASCII.GetBytes(NameOf(FooterBlob))
        TrailerBlob = Text.Encoding.ASCII.GetBytes(NameOf(TrailerBlob))
    End Sub

End Class
