''' <summary>
''' Reads one archived record that starts at a given stream offset.
''' </summary>
Friend NotInheritable Class ArchiveEntryReader
   Inherits FieldReaderBase

   Private _sqliteReader As IO.BinaryReader

   Private _ms As Long
   Private _me As Long

   Private _vs As Long
   Private _ve As Long

   Private _size As Long
   Private _created As DateTime
   Private _original As String = String.Empty

   Public Sub New(ByVal sqliteReader As IO.BinaryReader, ByVal offset As Long, ByVal len As Long)
      Try
         Me._sqliteReader = sqliteReader
         Me._ms = offset

         Me._me = len

         ' The 16-bit value at offset+2 is relative to the record start. For example, offset 1000
         ' with a value of 40 gives _vs = 1040.
         _sqliteReader.BaseStream.Seek(offset + 2, IO.SeekOrigin.Begin)
         Me._vs = (sqliteReader.ReadInt16 + offset)

         Me._ve = Me._sqliteReader.BaseStream.Length

         Me.readData()
      Catch
         ' On any read failure, SetEnabled(True) is called and the getters return their defaults.
         Me.SetEnabled(True)
      End Try
   End Sub

   Public Function GetCreationTicks() As Long
      Return Me._size
   End Function
   Public Function GetLastWriteTime() As DateTime
      Return Me._created
   End Function
   Public Function GetContent() As String
      Return Me._original
   End Function

   Private Sub readData()
      ' The stream now sits at offset+4. Two Int64 values follow, and the second is a FILETIME.
      Me._size = _sqliteReader.ReadInt64
      Me._created = RENLAVO.Utilities.DateConverter.FromFiletime(_sqliteReader.ReadInt64)

      Dim vi As EntryList = New EntryList(_sqliteReader, Me._vs, 256, Me._me, 32768)
      vi.ReadEntries()
      If vi.CanReadMore() = False Then
         Me.SetEnabled(True)
         Exit Sub
      End If

      For c As Integer = 0 To vi.Count - 1
         Dim fieldItem As ColumnPair = vi(c)
         Select Case fieldItem.Row
            ' Only Row 256 is read. Column is relative to _vs, and if several entries match, the
            ' last one wins.
            Case 256
               _sqliteReader.BaseStream.Seek(Me._vs + fieldItem.Column, IO.SeekOrigin.Begin)
               Dim fieldSize As Long = vi.GetEntryLength(c)

               Me._original = Me.ReadUnicodeText(_sqliteReader, fieldSize)
         End Select
      Next
   End Sub
End Class
