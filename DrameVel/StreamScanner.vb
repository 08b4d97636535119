Imports System.IO

''' <summary>
''' Picks the column layout of an ESE record: the first active layout whose fixed columns, up to the
''' record's last fixed column, fill the record's fixed data, and that defines every tagged column
''' the record holds. A record may hold fewer fixed columns than its layout defines.
''' </summary>
Friend NotInheritable Class StreamScanner

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _table As ShellItemTable
    Private _match As RecordTable

    Public Sub New(reader As BinaryReader, table As ShellItemTable)
        _reader = reader
        _table = table
    End Sub

    Public Sub Scan(items As ItemCollection)
        _match = Nothing
        For Each layout As RecordTable In items.GetItems()
            If layout.IsActive() AndAlso Fits(layout) Then
                _match = layout
                Return
            End If
        Next
    End Sub

    Public Function HasMatch() As Boolean
        Return _match IsNot Nothing
    End Function

    Public Function GetMatchedRecord() As RecordTable
        Return _match
    End Function

    Private Function Fits(layout As RecordTable) As Boolean
        Dim header As RecordHeader = _table.GetHeader()
        Dim fixedColumns As IReadOnlyDictionary(Of Integer, FileEntry) = layout.FilterUpTo(header.GetVersion())
        If Not fixedColumns.ContainsKey(header.GetVersion()) OrElse header.GetSize() + fixedColumns.Values.Sum(Function(column) column.GetIndex()) <> header.GetLength() Then
            Return False
        End If
        For Each entry As VersionInfo In _table.GetPrimaryEntries()
            If Not layout.GetItems().ContainsKey(entry.GetMajor()) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
