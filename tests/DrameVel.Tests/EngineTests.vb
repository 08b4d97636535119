Imports Mono.Data.Sqlite

''' <summary>
''' The record engine on SQLite databases the tests write with each browser's table layout: the
''' record header found in the raw file picks the browser's schema, and the values decode with their
''' serial types, rowid, text encoding and overflow as SQLite stored them.
''' </summary>
Public Class EngineTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "DrameVelEngine" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SqliteConnection.ClearAllPools()
        Directory.Delete(_folder, True)
    End Sub

    Private Function CreateDatabase(ParamArray statements As String()) As Byte()
        Dim file As String = Path.Combine(_folder, "source.db")
        Using connection As New SqliteConnection("Data Source=" & file)
            connection.Open()
            For Each statement As String In statements
                Using command As New SqliteCommand(statement, connection)
                    command.ExecuteNonQuery()
                End Using
            Next
        End Using
        SqliteConnection.ClearAllPools()
        Return IO.File.ReadAllBytes(file)
    End Function

    Private Shared Function Group(ParamArray schemas As String()) As Object
        Dim records As Object = NewOf("DrameVel.RecordGroup", "test")
        For Each schema As String In schemas
            Invoke(records, "AddItem", NewOf("DrameVel." & schema))
        Next
        Return records
    End Function

    ''' <summary>
    ''' The sections of every offset of the file where a record of the group starts.
    ''' </summary>
    Private Shared Function FindRecords(reader As BinaryReader, records As Object) As List(Of Object)
        Dim found As New List(Of Object)
        For offset As Long = 0 To reader.BaseStream.Length - 1
            Dim section As Object = NewOf("DrameVel.SectionReader2", reader, offset)
            Invoke(section, "ReadSection", records)
            If CBool(Invoke(section, "GetIsValid")) Then found.Add(section)
        Next
        Return found
    End Function

    Private Shared Function Parse(reader As BinaryReader, section As Object) As Object
        Dim parser As Object = NewOf("DrameVel.TableParser", reader, section)
        Invoke(parser, "Parse")
        Return parser
    End Function

    Private Shared Function Fields(parser As Object) As List(Of Object)
        Return DirectCast(Invoke(parser, "GetRecords"), IEnumerable).Cast(Of Object)().ToList()
    End Function

    Private Shared Function SerialTypeOf(field As Object) As String
        Return Invoke(Invoke(field, "GetValueType"), "GetSerialType").ToString()
    End Function

    Private Function CreateHistory(url As String) As Byte()
        Return CreateDatabase(
            "PRAGMA page_size=4096",
            "CREATE TABLE urls(id INTEGER PRIMARY KEY, url LONGVARCHAR, title LONGVARCHAR, visit_count INTEGER DEFAULT 0 NOT NULL, typed_count INTEGER DEFAULT 0 NOT NULL, last_visit_time INTEGER NOT NULL, hidden INTEGER DEFAULT 0 NOT NULL, favicon LONGVARCHAR)",
            "INSERT INTO urls VALUES(300000, '" & url & "', 'Example', 200, 1, 13300000000000000, 0, 'x')")
    End Function

    <Fact>
    Public Sub DamagedHeaderIsRefused()
        Using reader As New BinaryReader(New MemoryStream(CreateHistory("https://example.com/a"), True))
            Dim history As Object = Group("DefaultSchemaBuilder", "TypeDefTableLayout", "SystemTableSchema")
            Dim section As Object = Assert.Single(FindRecords(reader, history))
            ' The visit count now claims to be a float, which no layout of the table allows.
            Dim entry As Object = DirectCast(Invoke(section, "GetEntries"), IList)(3)
            reader.BaseStream.Seek(CLng(Invoke(entry, "GetPosition")), SeekOrigin.Begin)
            reader.BaseStream.WriteByte(7)

            Dim damaged As Object = NewOf("DrameVel.SectionReader2", reader, CLng(Invoke(section, "GetStartOffset")))
            Invoke(damaged, "ReadSection", history)
            Assert.False(CBool(Invoke(damaged, "GetIsValid")))
        End Using
    End Sub

    <Fact>
    Public Sub SearchHitLeadsBackToTheRecordHeader()
        Using reader As New BinaryReader(New MemoryStream(CreateHistory("https://example.com/a")))
            Dim section As Object = Assert.Single(FindRecords(reader, Group("SystemTableSchema")))
            ' A hit on the fifth serial type steps back over four varints to the header size.
            Dim hit As Long = CLng(Invoke(DirectCast(Invoke(section, "GetEntries"), IList)(4), "GetPosition"))
            Dim scanner As Object = NewOf("DrameVel.OffsetScanner", reader, hit, 14)
            Assert.Equal(CLng(Invoke(section, "GetStartOffset")), CLng(Invoke(scanner, "FindLastOffset", 3)))
        End Using
    End Sub

    <Fact>
    Public Sub LongRecordStopsAtItsOverflowPage()
        Dim term As New String("t"c, 5000)
        Dim bytes As Byte() = CreateDatabase(
            "PRAGMA page_size=4096",
            "CREATE TABLE keyword_search_terms(keyword_id INTEGER NOT NULL, url_id INTEGER NOT NULL, term LONGVARCHAR NOT NULL, normalized_term LONGVARCHAR NOT NULL)",
            "INSERT INTO keyword_search_terms VALUES(2000000, 7, 'abc', '" & term & "')")
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim section As Object = Assert.Single(FindRecords(reader, Group("SchemaTableB")))
            Assert.True(CBool(Invoke(section, "HasMoreData")))
            Assert.Equal(5013L, CLng(Invoke(section, "GetTotalSize")))

            Dim parser As Object = Parse(reader, section)
            Dim values As List(Of Object) = Fields(parser)
            Assert.Equal(2000000L, Invoke(values(0), "GetRawValue"))
            Assert.Equal("Integer24", SerialTypeOf(values(0)))
            Assert.Equal("abc", Invoke(values(2), "GetRawValue"))
            Assert.True(CBool(Invoke(values(3), "NeedsLengthCheck")))
            Assert.Equal(5000L, CLng(Invoke(values(3), "GetLength")))
            ' SQLite keeps M + (P - M) mod (U - 4) = 489 + 4524 mod 4092 = 921 payload bytes on the
            ' page: 6 of header, 3 + 1 of integers, 3 of text, so 908 of the long term.
            Assert.Equal(New String("t"c, 908), Invoke(values(3), "GetRawValue"))
            ' The overflow chain starts on page 3, right after the table's root page.
            Assert.Equal(3L, CLng(Invoke(parser, "GetTrailerValue")))
        End Using
    End Sub

    <Fact>
    Public Sub Utf16DatabaseDecodesTextInTheSchemaEncoding()
        Dim bytes As Byte() = CreateDatabase(
            "PRAGMA encoding='UTF-16le'",
            "PRAGMA page_size=1024",
            "CREATE TABLE cfurl_cache_response(entry_ID INTEGER PRIMARY KEY, version INTEGER, hash_value INTEGER, storage_policy INTEGER, request_key TEXT UNIQUE, time_stamp NOT NULL DEFAULT CURRENT_TIMESTAMP)",
            "INSERT INTO cfurl_cache_response VALUES(1, 5, 70000, 2, 'https://exämple.com/', '2021-05-01 10:20:30')")
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim section As Object = FindRecords(reader, Group("CompactTableSchema", "AuxRecordLayout", "BlobTableSchema2")).
                Single(Function(found) CInt(Invoke(Invoke(found, "GetSelectedColumn"), "GetTableKind")) = 3)

            Dim values As List(Of Object) = Fields(Parse(reader, section))
            Assert.Equal("https://exämple.com/", Invoke(values(4), "GetRawValue"))
            Assert.Equal("2021-05-01 10:20:30", Invoke(values(5), "GetRawValue"))
            Assert.Equal(70000L, Invoke(values(2), "GetRawValue"))
        End Using
    End Sub

    <Fact>
    Public Sub VarintsTakeOneToNineBytes()
        Dim threeBytes As Object() = {New Byte() {&H81, &H80, &H0}, 0, 0L, 0}
        Assert.True(CBool(InvokeShared("DrameVel.ByteSequenceScanner", "TryDecode", threeBytes)))
        Assert.Equal(16384L, threeBytes(2))
        Assert.Equal(3, threeBytes(3))
        ' Nine bytes: eight carry seven bits each, the last all eight.
        Dim nineBytes As Object() = {Enumerable.Repeat(CByte(&HFF), 9).ToArray(), 0, 0L, 0}
        Assert.True(CBool(InvokeShared("DrameVel.ByteSequenceScanner", "TryDecode", nineBytes)))
        Assert.Equal(-1L, nineBytes(2))
        Assert.Equal(9, nineBytes(3))
        Assert.False(CBool(InvokeShared("DrameVel.ByteSequenceScanner", "TryDecode", New Byte() {&H81, &H80}, 0, 0L, 0)))
        Assert.Equal(2, InvokeShared("DrameVel.ByteSequenceScanner", "GetSequenceLength", 16383L))
        Assert.Equal(3, InvokeShared("DrameVel.ByteSequenceScanner", "GetSequenceLength", 16384L))
        Assert.Equal(9, InvokeShared("DrameVel.ByteSequenceScanner", "GetSequenceLength", Long.MaxValue))
    End Sub

End Class
