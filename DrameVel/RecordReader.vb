''' <summary>
''' Base of the artifact parsers. Each parser reads one hit at _offset2 through _reader2, decodes it
''' and hands the result to _context; _isValid tells whether that worked. _values gathers warnings,
''' stored joined under key 1.
''' </summary>
Friend MustInherit Class RecordReader

    Protected _reader2 As IO.BinaryReader
    Protected _offset2 As Long
    Protected _size As Long
    Protected _count As Integer
    Protected _context As DictionaryPersistence
    Protected _values As List(Of String)
    Protected _isValid As Boolean = True
    Private _state As BrowserArtifactType

    Public MustOverride Sub Parse()

    ''' <summary>
    ''' The artifact kind the parser runs for.
    ''' </summary>
    Public Function GetState() As BrowserArtifactType
        Return _state
    End Function

    Public Sub SetState(value As BrowserArtifactType)
        _state = value
    End Sub

    Public Function HasValidState() As Boolean
        Return _isValid
    End Function

    Protected Function JoinNames(names As List(Of String)) As String
        Return String.Join(StringResources2.GetString(-1982329212), names)
    End Function

End Class
