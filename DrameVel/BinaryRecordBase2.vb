''' <summary>
''' Holds the decoded values of one binary record: subclasses fill them in ReadFrom and return them
''' as a keyed map through GetFieldMap. The nullable fields stay Nothing until a subclass assigns
''' them, so callers of the getters can tell an unread value from zero or False. The three text
''' fields start as empty strings instead. Nothing in this class sets the ready flag except
''' SetIsReady.
''' </summary>
Friend MustInherit Class BinaryRecordBase2
    Implements RENLAVO.Utilities.IBinaryReadable

    Protected _context As ShellItemTable
    Protected _writerContext As RecordTable
    Protected _names As List(Of String)
    Protected _flagA As Boolean?
    Protected _flagB As Boolean?
    Protected _flagC As Boolean?
    Protected _intValue As Integer?
    Protected _longValueA As Long?
    ''' <summary>
    ''' The text fields start as String.Empty rather than Nothing, so their getters return an empty
    ''' string until a subclass assigns another value.
    ''' </summary>
    Protected _textA As String = String.Empty
    Protected _uintValue As UInteger?
    Protected _guidA As Guid?
    Protected _longValueB As Long?
    Protected _guidB As Guid?
    Protected _textB As String = String.Empty
    Protected _textC As String = String.Empty
    ''' <summary>
    ''' Private and False at start; subclasses and callers can change it only through SetIsReady.
    ''' </summary>
    Private _isReady As Boolean

    ''' <summary>
    ''' Subclasses decode their own fields here, from the reader's current position.
    ''' </summary>
    Public MustOverride Sub ReadFrom(reader As IO.BinaryReader) Implements RENLAVO.Utilities.IBinaryReadable.ReadFrom

    Public MustOverride Function GetFieldMap() As Dictionary(Of Integer, Object)

    ''' <summary>
    ''' Both tables are stored as given, with no Nothing check, and the name list starts empty.
    ''' </summary>
    Protected Sub New(file As ShellItemTable, pFile As RecordTable)
        _context = file
        _writerContext = pFile
        _names = New List(Of String)()
    End Sub

    Public Function GetFlagA() As Boolean?
        Return _flagA
    End Function

    Public Function GetFlagB() As Boolean?
        Return _flagB
    End Function

    Public Function GetFlagC() As Boolean?
        Return _flagC
    End Function

    Public Function GetIntValue() As Integer?
        Return _intValue
    End Function

    Public Function GetLongValueA() As Long?
        Return _longValueA
    End Function

    Public Function GetUIntValue() As UInteger?
        Return _uintValue
    End Function

    Public Function GetTextA() As String
        Return _textA
    End Function

    Public Function GetGuidA() As Guid?
        Return _guidA
    End Function

    Public Function GetLongValueB() As Long?
        Return _longValueB
    End Function

    Public Function GetGuidB() As Guid?
        Return _guidB
    End Function

    Public Function GetTextB() As String
        Return _textB
    End Function

    Public Function GetTextC() As String
        Return _textC
    End Function


    Public Function GetIsReady() As Boolean
        Return _isReady
    End Function

    Public Sub SetIsReady(value As Boolean)
        _isReady = value
    End Sub
End Class
