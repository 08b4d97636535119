''' <summary>
''' Base of the ESE record readers built on a ShellItemTable: the values every such record shares,
''' read by the subclass in ReadFrom, and the column map that tells how each column is stored.
''' </summary>
Friend MustInherit Class RecordBase
    Implements RENLAVO.Utilities.IBinaryReadable

    Protected _table As ShellItemTable
    Protected _columnMap As RecordTable
    Protected _messages As New List(Of String)
    Protected _recordKind As Integer?
    Protected _primarySize As Long?
    Protected _primaryText As String
    Protected _secondaryText As String
    Protected _secondarySize As Long?
    Protected _textA As String
    Protected _textB As String
    Protected _textC As String
    Protected _textD As String
    Protected _textE As String

    Public MustOverride Sub ReadFrom(reader As IO.BinaryReader) Implements RENLAVO.Utilities.IBinaryReadable.ReadFrom

    Public MustOverride Function ToDictionary() As Dictionary(Of Integer, Object)

    ''' <summary>
    ''' A record without its table has nothing to give.
    ''' </summary>
    Public Function ShouldSkip() As Boolean
        Return _table Is Nothing
    End Function

    Public Function GetRecordKind() As Integer?
        Return _recordKind
    End Function

    Public Function GetPrimarySize() As Long?
        Return _primarySize
    End Function

    Public Function GetPrimaryText() As String
        Return _primaryText
    End Function

    Public Function GetSecondaryText() As String
        Return _secondaryText
    End Function

    Public Function GetSecondarySize() As Long?
        Return _secondarySize
    End Function

    Public Function GetTextA() As String
        Return _textA
    End Function

    Public Function GetTextB() As String
        Return _textB
    End Function

    Public Function GetTextC() As String
        Return _textC
    End Function

    Public Function GetTextD() As String
        Return _textD
    End Function

    Public Function GetTextE() As String
        Return _textE
    End Function

End Class
