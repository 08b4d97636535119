' Stand-in for the hidden table GuidMap.akp fills: it adds no entries, so every id resolves to the not-found token.
Namespace Shell
    Partial Public Class GuidMap
        Partial Private NotInheritable Class NameResolver

            Private Sub akp()
            End Sub

        End Class
    End Class
End Namespace
