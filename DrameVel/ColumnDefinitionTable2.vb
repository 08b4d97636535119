''' <summary>
''' The argument to SetFlags is the running byte offset of each fixed field. Entries 1-4 are one
''' byte each at 4-7, entry 5 is four bytes at 8, and entries 6-11 continue at 12-17. Changing a
''' width means shifting every later offset.
''' </summary>
Friend NotInheritable Class ColumnDefinitionTable2
    Inherits RecordTable

    Private m_entry As FileEntry

    Public Sub New()
        MyBase.New(1)
        CreateEntries()
    End Sub

    Private Sub CreateEntries()
        m_entry = New FileEntry(1S, StringResources2.GetString(-1982329471))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(4)
        ' SetIndex carries the field's byte width: 1 for UInt8, 4 for Int32 and UInt32, 8 for
        ' Int64, 16 for Guid.
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(2S, StringResources2.GetString(-1982329423))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(5)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(3S, StringResources2.GetString(-1982329426))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(6)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(4S, StringResources2.GetString(-1982329391))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(7)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(5S, StringResources2.GetString(-1982329406))
        m_entry.SetBlock(ColumnKind.Int32)
        m_entry.SetFlags(8)
        m_entry.SetIndex(4)
        ' Only entry 5 sets a length and offset; the other fixed fields rely on width alone.
        m_entry.SetLength(1L)
        m_entry.SetOffset(8192L)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(6S, StringResources2.GetString(-1982329346))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(12)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(7S, StringResources2.GetString(-1982329373))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(13)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(8S, StringResources2.GetString(-1982329579))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(14)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(9S, StringResources2.GetString(-1982329537))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(15)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(10S, StringResources2.GetString(-1982329562))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(16)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(11S, StringResources2.GetString(-1982329527))
        m_entry.SetBlock(ColumnKind.UInt8)
        m_entry.SetFlags(17)
        m_entry.SetIndex(1)
        Me.AddEntry(m_entry)

        ' Entries from 256 up have no offset set and take the extra constructor flag, unlike the
        ' fixed fields 1-11.
        m_entry = New FileEntry(256S, StringResources2.GetString(-1982329482), False)
        m_entry.SetBlock(ColumnKind.Int64)
        m_entry.SetIndex(8)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(257S, StringResources2.GetString(-1982330209), True)
        m_entry.SetBlock(ColumnKind.Int64)
        m_entry.SetIndex(8)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(258S, StringResources2.GetString(-1982330239), False)
        ' Fixed strings use explicit byte sizes: 520 here, 1024 and 4168 further down.
        m_entry.SetBlock(ColumnKind.FixedString)
        m_entry.SetIndex(520)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(259S, StringResources2.GetString(-1982330189), False)
        m_entry.SetBlock(ColumnKind.UInt32)
        m_entry.SetIndex(4)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(260S, StringResources2.GetString(-1982330205), True)
        m_entry.SetBlock(ColumnKind.Guid)
        m_entry.SetIndex(16)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(261S, StringResources2.GetString(-1982330146), True)
        m_entry.SetBlock(ColumnKind.Int64)
        m_entry.SetIndex(8)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(262S, StringResources2.GetString(-1982330176), True)
        m_entry.SetBlock(ColumnKind.Guid)
        m_entry.SetIndex(16)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(263S, StringResources2.GetString(-1982330127), True)
        m_entry.SetBlock(ColumnKind.FixedString)
        m_entry.SetIndex(1024)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(264S, StringResources2.GetString(-1982330131), False)
        m_entry.SetBlock(ColumnKind.FixedString)
        m_entry.SetIndex(4168)
        Me.AddEntry(m_entry)

        m_entry = New FileEntry(265S, StringResources2.GetString(-1982330137), False)
        m_entry.SetBlock(ColumnKind.FixedString)
        m_entry.SetIndex(1024)
        Me.AddEntry(m_entry)
    End Sub
End Class
