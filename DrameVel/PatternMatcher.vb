''' <summary>
''' One search pattern of the engine and the artifact type that a match of it is a hit of.
''' </summary>
Friend NotInheritable Class PatternMatcher

    Private ReadOnly _regex As Text.RegularExpressions.Regex
    Private ReadOnly _scanTarget As BrowserArtifactType

    Public Sub New(pattern As String, scanTarget As BrowserArtifactType)
        _regex = New Text.RegularExpressions.Regex(pattern)
        _scanTarget = scanTarget
    End Sub

    Public Function GetRegex() As Text.RegularExpressions.Regex
        Return _regex
    End Function

    Public Function GetScanTarget() As BrowserArtifactType
        Return _scanTarget
    End Function

End Class
