''' <summary>
''' Pairs two 16-bit values; ToString prints Row under the label Major and Column under Minor.
''' </summary>
Friend Structure ColumnPair

    Public Row As Int16
    Public Column As Int16

    Public Overrides Function ToString() As String
        Return String.Format("Major = {0}, Minor = {1}", Row, Column)
    End Function

End Structure
