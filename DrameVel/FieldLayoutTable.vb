''' <summary>
''' Builds a RecordTable of twelve FileEntry records and registers them in order with AddEntry. Each
''' entry gets an id, a name from StringResources2, a ColumnKind and an index. Entries 1 to 7 also
''' receive SetFlags values, while entries 256 to 260 use the constructor with a third True argument
''' and set no flags.
''' </summary>
Friend NotInheritable Class FieldLayoutTable
    Inherits RecordTable

    ''' <summary>
    ''' Scratch reference reused for each entry; after construction it refers to entry 260.
    ''' </summary>
    Private _entry As FileEntry

    Public Sub New()
        MyBase.New(1)
        InitializeEntries()
    End Sub

    Private Sub InitializeEntries()
        ' Entry 1 is the only one given a length (1) and an offset (65536).
        _entry = New FileEntry(1S, StringResources2.GetString(-1982329722))
        _entry.SetBlock(ColumnKind.Int64)
        _entry.SetFlags(4)
        _entry.SetIndex(8)
        _entry.SetLength(1L)
        _entry.SetOffset(65536L)
        AddEntry(_entry)

        ' Flags form a running sum in which each value is the previous entry's flags plus its
        ' index: 4 + 8 = 12 here, then 12 + 8 = 20, 20 + 4 = 24, 24 + 4 = 28, 28 + 8 = 36 and 36 +
        ' 8 = 44. Int64 entries use index 8 and Int32 entries use index 4.
        _entry = New FileEntry(2S, StringResources2.GetString(-1982329676))
        _entry.SetBlock(ColumnKind.Int64)
        _entry.SetFlags(12)
        _entry.SetIndex(8)
        AddEntry(_entry)

        _entry = New FileEntry(3S, StringResources2.GetString(-1982329647))
        _entry.SetBlock(ColumnKind.Int32)
        _entry.SetFlags(20)
        _entry.SetIndex(4)
        AddEntry(_entry)

        _entry = New FileEntry(4S, StringResources2.GetString(-1982329604))
        _entry.SetBlock(ColumnKind.Int32)
        _entry.SetFlags(24)
        _entry.SetIndex(4)
        AddEntry(_entry)

        _entry = New FileEntry(5S, StringResources2.GetString(-1982329624))
        _entry.SetBlock(ColumnKind.Int64)
        _entry.SetFlags(28)
        _entry.SetIndex(8)
        AddEntry(_entry)

        _entry = New FileEntry(6S, StringResources2.GetString(-1982329626))
        _entry.SetBlock(ColumnKind.Int64)
        _entry.SetFlags(36)
        _entry.SetIndex(8)
        AddEntry(_entry)

        _entry = New FileEntry(7S, StringResources2.GetString(-1982329845))
        _entry.SetBlock(ColumnKind.Int64)
        _entry.SetFlags(44)
        _entry.SetIndex(8)
        AddEntry(_entry)

        ' From here on the entries are Binary or Text kinds with larger index values and no flags.
        _entry = New FileEntry(256S, StringResources2.GetString(-1982329800), True)
        _entry.SetBlock(ColumnKind.Binary)
        _entry.SetIndex(12)
        AddEntry(_entry)

        _entry = New FileEntry(257S, StringResources2.GetString(-1982329813), True)
        _entry.SetBlock(ColumnKind.Text)
        _entry.SetIndex(514)
        AddEntry(_entry)

        _entry = New FileEntry(258S, StringResources2.GetString(-1982329767), True)
        _entry.SetBlock(ColumnKind.Text)
        _entry.SetIndex(65536)
        AddEntry(_entry)

        _entry = New FileEntry(259S, StringResources2.GetString(-1982329774), True)
        _entry.SetBlock(ColumnKind.Binary)
        _entry.SetIndex(16384)
        AddEntry(_entry)

        _entry = New FileEntry(260S, StringResources2.GetString(-1982329777), True)
        _entry.SetBlock(ColumnKind.Binary)
        _entry.SetIndex(16384)
        AddEntry(_entry)
    End Sub

End Class
