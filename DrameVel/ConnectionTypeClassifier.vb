''' <summary>
''' Tells whether a bookmark record that ends after its title and URL is a web bookmark: its URL
''' (key 4) must be an absolute http, https or ftp address.
''' </summary>
Friend NotInheritable Class ConnectionTypeClassifier

    Public Shared Function ClassifyConnection(values As Dictionary(Of Integer, Object)) As Boolean
        Dim value As Object = Nothing
        Dim address As Uri = Nothing
        If Not values.TryGetValue(4, value) OrElse Not Uri.TryCreate(TryCast(value, String), UriKind.Absolute, address) Then
            Return False
        End If
        Return address.Scheme = Uri.UriSchemeHttp OrElse address.Scheme = Uri.UriSchemeHttps OrElse address.Scheme = Uri.UriSchemeFtp
    End Function

End Class
