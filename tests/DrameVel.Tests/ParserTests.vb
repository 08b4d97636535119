Imports Mono.Data.Sqlite
Imports Newtonsoft.Json.Linq

''' <summary>
''' Each parser family run as HistoryExtractor runs it: built on the hit, given its artifact kind,
''' parsed, and its record read back from the record file DictionaryPersistence wrote.
''' </summary>
Public Class ParserTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "DrameVelParsers" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _job As Object = NewOf("DrameVel.JobContext")

    Public Sub New()
        Directory.CreateDirectory(_folder)
        Invoke(_job, "SetSourceRoot", _folder)
        Invoke(_job, "SetJobName", "job")
        Invoke(_job, "SetDuration", 17L)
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

    Private Shared Function Kind(name As String) As Object
        Return [Enum].Parse(Program.GetType("DrameVel.BrowserArtifactType"), name)
    End Function

    ''' <summary>
    ''' Runs the parser of that type on the hit and returns what was stored: the artifact kind, the
    ''' offset and the decrypted field dictionary of each record.
    ''' </summary>
    Private Function Run(artifact As String, reader As BinaryReader, parserType As String, ParamArray arguments As Object()) As List(Of Tuple(Of Integer, Long, JObject))
        Dim persistence As Object = NewOf("DrameVel.DictionaryPersistence", _job, reader)
        Dim parser As Object = NewOf("DrameVel." & parserType, arguments.Concat({persistence}).ToArray())
        Invoke(parser, "SetState", Kind(artifact))
        Invoke(parser, "Parse")
        Dim valid As Boolean = CBool(Invoke(parser, "HasValidState"))
        Invoke(persistence, "Dispose")

        Dim records As New List(Of Tuple(Of Integer, Long, JObject))
        Dim directory As String = CStr(Invoke(_job, "GetWorkingDirectory"))
        ' The record file is created with its first record.
        If Not valid OrElse Not IO.Directory.Exists(directory) Then Return records
        Dim key As Byte()
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            key = sha.ComputeHash(Encoding.UTF8.GetBytes("17"))
        End Using
        Dim cipher As Object = NewOf("DrameVel.AesCipher", key)
        For Each file As String In IO.Directory.GetFiles(directory)
            Using stream As New BinaryReader(IO.File.OpenRead(file))
                ' Header: signature, schema version, encrypted flag, file number, index length.
                stream.ReadBytes(8) : stream.ReadInt16() : stream.ReadBoolean() : stream.ReadInt32() : stream.ReadInt32()
                ' The trailer holds an offset, a 7-character signature, the offset and the count.
                While stream.BaseStream.Position < stream.BaseStream.Length - 27
                    Dim recordKind As Integer = stream.ReadInt32()
                    Dim data As Byte() = DirectCast(Invoke(cipher, "Decrypt", stream.ReadBytes(stream.ReadInt32())), Byte())
                    Dim offset As Long = stream.ReadInt64()
                    stream.ReadBytes(stream.ReadInt32())
                    records.Add(Tuple.Create(recordKind, offset, JObject.Parse(Encoding.UTF8.GetString(data))))
                End While
            End Using
        Next
        Return records
    End Function

    Private Function CreateHistory(url As String) As Byte()
        Return CreateDatabase(
            "CREATE TABLE urls(id INTEGER PRIMARY KEY, url LONGVARCHAR, title LONGVARCHAR, visit_count INTEGER DEFAULT 0 NOT NULL, typed_count INTEGER DEFAULT 0 NOT NULL, last_visit_time INTEGER NOT NULL, hidden INTEGER DEFAULT 0 NOT NULL, favicon LONGVARCHAR)",
            "INSERT INTO urls VALUES(300000, '" & url & "', 'Example', 200, 1, 13300000000000000, 0, 'x')")
    End Function

    <Fact>
    Public Sub ChromiumHistoryHitIsStoredWithItsFields()
        Dim bytes As Byte() = CreateHistory("https://example.com/a")
        ' The search hit lies on the record's fifth serial type, after 00 37 1B 02 (id, url, title,
        ' visit count), which follow the header size byte.
        Dim hit As Long = IndexOf(bytes, New Byte() {&H0, &H37, &H1B, &H2, &H9}) + 4
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim records = Run("DrameVelV4ChromiumBasedHistory", reader, "BinaryTableReader", reader, hit, 0L)

            Dim record = Assert.Single(records)
            Assert.Equal(CInt(Kind("DrameVelV4ChromiumBasedHistory")), record.Item1)
            ' Stored at the cell: payload length (1 byte) and rowid (3 bytes) before the header.
            Assert.Equal(hit - 5L - 4L, record.Item2)
            Assert.Equal(300000L, CLng(record.Item3("2")))
            Assert.Equal("https://example.com/a", CStr(record.Item3("3")))
            Assert.Equal("Example", CStr(record.Item3("4")))
            Assert.Equal(200L, CLng(record.Item3("5")))
            Assert.Equal(13300000000000000L, CLng(record.Item3("7")))
        End Using
    End Sub

    <Fact>
    Public Sub ChromiumHistoryRowWithoutUrlIsRefused()
        Dim bytes As Byte() = CreateHistory("")
        Dim hit As Long = IndexOf(bytes, New Byte() {&H0, &HD, &H1B, &H2, &H9}) + 4
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Assert.Empty(Run("DrameVelV4ChromiumBasedHistory", reader, "BinaryTableReader", reader, hit, 0L))
        End Using
    End Sub

    <Fact>
    Public Sub ChromiumLoginRowIsStoredUnderItsColumnKeys()
        Dim bytes As Byte() = CreateDatabase(
            "PRAGMA page_size=2048",
            "CREATE TABLE logins (origin_url VARCHAR NOT NULL, action_url VARCHAR, username_element VARCHAR, username_value VARCHAR, password_element VARCHAR, password_value BLOB, submit_element VARCHAR, signon_realm VARCHAR NOT NULL, ssl_valid INTEGER NOT NULL, preferred INTEGER NOT NULL, date_created INTEGER NOT NULL, blacklisted_by_user INTEGER NOT NULL, scheme INTEGER NOT NULL, password_type INTEGER, possible_usernames BLOB, times_used INTEGER, form_data BLOB, date_synced INTEGER)",
            "INSERT INTO logins VALUES('https://site.example/', 'https://site.example/login', 'user', 'alice', 'pass', x'01020304', '', 'https://site.example/', 1, 1, 13300000000000000, 0, 0, 0, x'00000000', 3, x'" & New String("0"c, 56) & "', 0)")
        ' The record header: its size, 19, then the serial types of the origin and action URLs.
        Dim start As Long = IndexOf(bytes, New Byte() {&H13, &H37, &H41})
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim records = Run("DrameVelV4ChromiumBasedLoginData", reader, "ChromiumLoginDataParser", reader, start, 0L)

            Dim record = Assert.Single(records)
            ' The origin is the first column of every version of the table, so it has key 3.
            Assert.Equal("https://site.example/", CStr(record.Item3("3")))
            Assert.Equal("alice", CStr(record.Item3("6")))
            Assert.Equal(3L, CLng(record.Item3("18")))
        End Using
    End Sub

    <Fact>
    Public Sub FirefoxCookieIsStoredWhenItsHeaderReachesTheScannersLastIndex()
        ' Cookies of 14 and of 13 columns; each serial type takes one byte, so the scanner steps back
        ' over the 14 bytes before the hit and lands on the header size, 15 bytes before it.
        Dim bytes As Byte() = CreateDatabase(
            "CREATE TABLE moz_cookies(id INTEGER PRIMARY KEY, baseDomain TEXT, originAttributes TEXT, name TEXT, value TEXT, host TEXT, path TEXT, expiry INTEGER, lastAccessed INTEGER, creationTime INTEGER, isSecure INTEGER, isHttpOnly INTEGER, appId INTEGER, inBrowserElement INTEGER)",
            "INSERT INTO moz_cookies VALUES(1, 'example.com', '', 'sid', 'abc', '.example.com', '/', 1700000000000, 1700000000000000, 1690000000000000, 0, 1, 0, 0)",
            "CREATE TABLE old_cookies(id INTEGER PRIMARY KEY, baseDomain TEXT, appId INTEGER, inBrowserElement INTEGER, name TEXT, value TEXT, host TEXT, path TEXT, expiry INTEGER, lastAccessed INTEGER, creationTime INTEGER, isSecure INTEGER, isHttpOnly INTEGER)",
            "INSERT INTO old_cookies VALUES(2, 'example.org', 0, 0, 'sid', 'xyz', '.example.org', '/', 1700000000000, 1700000000000000, 1690000000000000, 0, 1)")
        Using reader As New BinaryReader(New MemoryStream(bytes))
            ' The hit is the first value byte, right after the 14 serial types.
            Dim hit As Long = IndexOf(bytes, New Byte() {&HF, &H0, &H23, &HD}) + 15
            Dim record = Assert.Single(Run("DrameVelV4MozillaBasedCookies", reader, "RecordSetLoader", reader, hit, 0L))
            Assert.Equal("sid", CStr(record.Item3("6")))
            Assert.Equal("abc", CStr(record.Item3("7")))
            ' Here the header ends after 13 serial types, and the 14th byte the scanner stepped over
            ' is the first value byte.
            hit = IndexOf(bytes, New Byte() {&HE, &H0, &H23, &H8, &H8}) + 15
            Assert.Empty(Run("DrameVelV4MozillaBasedCookies", reader, "RecordSetLoader", reader, hit, 0L))
        End Using
    End Sub

    <Fact>
    Public Sub SimpleCacheEntryIsStoredWithItsKeyAndStream()
        Dim key As Byte() = Encoding.ASCII.GetBytes("https://example.com/img.png")
        Dim body As Byte() = {1, 2, 3, 4, 5}
        Dim entry As New MemoryStream()
        Using writer As New BinaryWriter(entry, Encoding.ASCII, True)
            writer.Write(New Byte(99) {})
            writer.Write(&HFCFB6D1BA7725C30UL) : writer.Write(5UI) : writer.Write(CUInt(key.Length)) : writer.Write(&H1234UI) : writer.Write(0UI)
            writer.Write(key)
            writer.Write(body)
            writer.Write(&HF4FA6F45970D41D8UL) : writer.Write(1UI) : writer.Write(&HCAFEUI) : writer.Write(CUInt(body.Length)) : writer.Write(0UI)
        End Using
        Using reader As New BinaryReader(New MemoryStream(entry.ToArray()))
            Dim descriptor As Object = NewOf("DrameVel.ArtifactDescriptor", 100L, Kind("DrameVelV4ChromiumBasedSimpleCache"))
            Assert.True(CBool(InvokeShared("DrameVel.RecordSerializer", "IsMatchValid", reader, Nothing, descriptor)))
            Dim version As Integer = CInt(Invoke(descriptor, "GetVersion"))
            Dim records = Run("DrameVelV4ChromiumBasedSimpleCache", reader, "RecordSerializer", reader, 100L, 0L, version)

            Dim record = Assert.Single(records)
            Assert.Equal(5L, CLng(record.Item3("0")))
            Assert.Equal("https://example.com/img.png", CStr(record.Item3("3")))
            Assert.Equal(&HCAFEL, CLng(record.Item3("4")))
            Assert.Equal(body, Convert.FromBase64String(CStr(record.Item3("5"))))
        End Using
    End Sub

    <Fact>
    Public Sub TravelLogEntryIsStoredWithItsUrlAndTitle()
        ' An ID list rooted at Internet Explorer with one site item (type, flag, code page, URL, no
        ' fragment) and its terminator, then the entry's title.
        Dim url As Byte() = Encoding.Unicode.GetBytes("https://example.com/" & ChrW(0))
        Dim entry As New MemoryStream()
        Using writer As New BinaryWriter(entry)
            writer.Write(New Byte(9) {})
            writer.Write(CUShort(32 + url.Length)) : writer.Write(20US) : writer.Write(New Byte() {&H1F, 0})
            writer.Write(New Guid("871C5380-42A0-1069-A2EA-08002B30309D").ToByteArray())
            writer.Write(CUShort(10 + url.Length)) : writer.Write(New Byte() {&H61, 0}) : writer.Write(65001) : writer.Write(url) : writer.Write(0S)
            writer.Write(0S) : writer.Write(14) : writer.Write(Encoding.Unicode.GetBytes("Example"))
        End Using
        Using reader As New BinaryReader(New MemoryStream(entry.ToArray()))
            ' The hit lies on the first item; the match step steps back over the list's length.
            Dim descriptor As Object = NewOf("DrameVel.ArtifactDescriptor", 12L, Kind("DrameVelV4InternetExplorerTravelLog"))
            Assert.True(CBool(InvokeShared("DrameVel.MetadataExportJob", "TryAdjustOffset", reader, Nothing, descriptor)))
            Dim record = Assert.Single(Run("DrameVelV4InternetExplorerTravelLog", reader, "MetadataExportJob", reader, CLng(Invoke(descriptor, "GetTimestamp")), 0L))
            Assert.Equal(10L, record.Item2)
            Assert.Equal("871c5380-42a0-1069-a2ea-08002b30309d", CStr(record.Item3("3")))
            Assert.Equal("https://example.com/", CStr(record.Item3("8")))
            Assert.Equal(65001L, CLng(record.Item3("4")))
            Assert.Equal("Example", CStr(record.Item3("12")))
        End Using
    End Sub

    <Fact>
    Public Sub IndexDatUrlRecordIsStoredWholeByItsBlockCount()
        ' A "URL " record of two 128-byte blocks in a file of 1 KB.
        Dim bytes(1023) As Byte
        Encoding.ASCII.GetBytes("URL ").CopyTo(bytes, 256) : BitConverter.GetBytes(2).CopyTo(bytes, 260)
        Encoding.ASCII.GetBytes("https://example.com/").CopyTo(bytes, 256 + &H68)
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim record = Assert.Single(Run("DrameVelV4InternetExplorerV5Url", reader, "SectionReader", reader, 256L, 0L))
            Assert.Equal(256L, record.Item2)
            Assert.Equal(bytes.Skip(256).Take(256).ToArray(), Convert.FromBase64String(CStr(record.Item3("0"))))
        End Using
    End Sub

    Private Shared Sub WriteBigEndian(writer As BinaryWriter, ParamArray values As UInteger())
        For Each value As UInteger In values
            writer.Write(BitConverter.GetBytes(value).Reverse().ToArray())
        Next
    End Sub

    <Fact>
    Public Sub FirefoxCache2EntryIsStoredWithKeyAndElements()
        Dim key As Byte() = Encoding.ASCII.GetBytes("a,:https://example.com/a")
        Dim entry As New MemoryStream()
        Using writer As New BinaryWriter(entry)
            writer.Write(New Byte(15) {})
            ' Version, fetch count, last fetched, last modified, frecency, expiration, key size, flags.
            WriteBigEndian(writer, 3UI, 5UI, 1700000000UI, 1690000000UI, 256UI, &HFFFFFFFFUI, CUInt(key.Length), 0UI)
            writer.Write(key) : writer.Write(CByte(0))
            writer.Write(Encoding.ASCII.GetBytes("request-method" & ChrW(0) & "GET" & ChrW(0) & "net-response-time-onstart" & ChrW(0) & "12" & ChrW(0)))
            WriteBigEndian(writer, 16UI)
        End Using
        Using reader As New BinaryReader(New MemoryStream(entry.ToArray()))
            Dim descriptor As Object = NewOf("DrameVel.ArtifactDescriptor", 16L, Kind("DrameVelV4MozillaBasedV2Cache"))
            Assert.True(CBool(InvokeShared("DrameVel.EntryExporter", "TryExport", reader, Nothing, descriptor)))
            Dim version As Integer = CInt(Invoke(descriptor, "GetVersion"))
            Assert.Equal(32 + key.Length + 1, version)
            Dim record = Assert.Single(Run("DrameVelV4MozillaBasedV2Cache", reader, "EntryExporter", reader, 16L, 0L, version))
            Assert.Equal(3L, CLng(record.Item3("2")))
            Assert.Equal(1700000000L, CLng(record.Item3("4")))
            Assert.Equal("a,:https://example.com/a", CStr(record.Item3("10")))
            Assert.Equal("GET", CStr(record.Item3("11")("request-method")))
            Assert.Equal("12", CStr(record.Item3("11")("net-response-time-onstart")))
        End Using
    End Sub

    <Fact>
    Public Sub FirefoxCache1EntryIsStoredWithKeyAndMetadata()
        Dim key As Byte() = Encoding.ASCII.GetBytes("HTTP:http://example.com/" & ChrW(0))
        Dim metadata As Byte() = Encoding.ASCII.GetBytes("request-method" & ChrW(0) & "GET" & ChrW(0))
        Dim entry As New MemoryStream()
        Using writer As New BinaryWriter(entry)
            writer.Write(New Byte(127) {})
            ' Version, meta location, fetch count, last fetched and modified, expiration, data, key
            ' and metadata sizes.
            WriteBigEndian(writer, &H1000CUI, 0UI, 3UI, 1700000000UI, 1690000000UI, 0UI, 4096UI, CUInt(key.Length), CUInt(metadata.Length))
            writer.Write(key) : writer.Write(metadata)
        End Using
        Using reader As New BinaryReader(New MemoryStream(entry.ToArray()))
            Dim record = Assert.Single(Run("DrameVelV4MozillaBasedV1Cache", reader, "EntrySerializeTask", reader, 128L, 0L, 36 + key.Length + metadata.Length))
            Assert.Equal(&H1000CL, CLng(record.Item3("0")))
            Assert.Equal(4096L, CLng(record.Item3("6")))
            Assert.Equal(key, Convert.FromBase64String(CStr(record.Item3("9"))))
            Assert.Equal(metadata, Convert.FromBase64String(CStr(record.Item3("10"))))
        End Using
    End Sub

    ' An ESE data record 20 bytes into the file: last fixed and last variable column ids, offset of
    ' the variable data, fixed columns, then (no variable columns) the tagged column entries and values.
    Private Shared Function CreateEseRecord(lastFixedColumn As Byte, fixedColumns As Byte(), ParamArray tagged As Byte()()) As Byte()
        Dim record As New MemoryStream()
        Using writer As New BinaryWriter(record)
            writer.Write(New Byte(19) {})
            writer.Write(lastFixedColumn) : writer.Write(CByte(127)) : writer.Write(CUShort(4 + fixedColumns.Length))
            writer.Write(fixedColumns)
            Dim offset As Integer = 4 * tagged.Length
            For index As Integer = 0 To tagged.Length - 1
                writer.Write(CShort(256 + index)) : writer.Write(CShort(offset))
                offset += tagged(index).Length
            Next
            For Each value As Byte() In tagged
                writer.Write(value)
            Next
        End Using
        Return record.ToArray()
    End Function

    <Fact>
    Public Sub WebCacheAppCacheRecordIsStoredWithItsColumns()
        ' Fixed columns: an Int64, two UInt32, a FILETIME and an Int64 size.
        Dim fixedColumns(31) As Byte
        BitConverter.GetBytes(4096L).CopyTo(fixedColumns, 0) : BitConverter.GetBytes(123456L).CopyTo(fixedColumns, 24)
        Dim bytes As Byte() = CreateEseRecord(5, fixedColumns, Encoding.Unicode.GetBytes("Example App" & ChrW(0)), Encoding.Unicode.GetBytes("Offline pages"))
        Using reader As New BinaryReader(New MemoryStream(bytes))
            Dim record = Assert.Single(Run("DrameVelV4ESEDatabaseBasedAppCache", reader, "EntryPacketBuilder", reader, 20L, 0L))
            Assert.Equal(0L, record.Item2) ' 20 bytes before the record
            Assert.Equal(4096L, CLng(record.Item3("0")))
            Assert.Equal(123456L, CLng(record.Item3("4")))
            Assert.Equal("Example App", CStr(record.Item3("5")))
            Assert.Equal("Offline pages", CStr(record.Item3("6")))
        End Using
    End Sub

    <Fact>
    Public Sub EdgeCookieRecordIsReadByTheLayoutItsFixedColumnsFill()
        ' Six fixed columns, 40 bytes: the first six of FieldLayoutTable's seven.
        Dim fixedColumns(39) As Byte
        BitConverter.GetBytes(4096L).CopyTo(fixedColumns, 0) : BitConverter.GetBytes(7L).CopyTo(fixedColumns, 8) : BitConverter.GetBytes(3UI).CopyTo(fixedColumns, 16)
        Dim tagged As Byte() = New Byte() {1}.Concat(Encoding.Unicode.GetBytes("Example" & ChrW(0))).ToArray()
        Using reader As New BinaryReader(New MemoryStream(CreateEseRecord(6, fixedColumns, tagged)))
            Dim record = Assert.Single(Run("DrameVelV4MicrosoftEdgeCookieEntry", reader, "SectionExtractor", reader, 20L, 0L))
            Assert.Equal(4096L, CLng(record.Item3("1")))
            Assert.Equal(7L, CLng(record.Item3("6")))
            Assert.Equal(3L, CLng(record.Item3("7")))
        End Using
        ' Three fixed columns of 8 bytes are DescriptorTable's; FieldLayoutTable's first three take 20.
        fixedColumns = New Byte(23) {}
        BitConverter.GetBytes(100L).CopyTo(fixedColumns, 0) : BitConverter.GetBytes(200L).CopyTo(fixedColumns, 8)
        Using reader As New BinaryReader(New MemoryStream(CreateEseRecord(3, fixedColumns, tagged)))
            Dim record = Assert.Single(Run("DrameVelV4MicrosoftEdgeCookieEntry", reader, "SectionExtractor", reader, 20L, 0L))
            Assert.Equal(100L, CLng(record.Item3("1")))
            Assert.Equal(200L, CLng(record.Item3("2")))
        End Using
    End Sub

    <Fact>
    Public Sub EdgeTopSitesRecordIsStoredByColumnId()
        Dim url As Byte() = Encoding.Unicode.GetBytes("https://example.com/")
        Dim title As Byte() = Encoding.Unicode.GetBytes("Example")
        Using reader As New BinaryReader(New MemoryStream(CreateEseRecord(1, BitConverter.GetBytes(42L), url, title)))
            Dim record = Assert.Single(Run("DrameVelV4MicrosoftEdgeTopSites", reader, "DictionaryLoader", reader, 20L, 0L))
            Assert.Equal(20L, record.Item2)
            Assert.Equal(BitConverter.GetBytes(42L), Convert.FromBase64String(CStr(record.Item3("0"))))
            Assert.Equal(url, Convert.FromBase64String(CStr(record.Item3("256"))))
            Assert.Equal(title, Convert.FromBase64String(CStr(record.Item3("257"))))
        End Using
    End Sub

    <Fact>
    Public Sub MftRecordWithResidentMaxStreamIsStoredAndTornOneRefused()
        ' A file record at 1 KB: update sequence 1 at 0x30 (both sector ends hold it), a resident
        ' $DATA attribute named $Max at 0x38, the end marker.
        Dim bytes(2047) As Byte
        Encoding.ASCII.GetBytes("FILE").CopyTo(bytes, 1024)
        Dim fields As Integer() = {4, &H30, 6, 3, &H14, &H38, &H16, 1, &H30, 1, 510, 1, 1022, 1, &H38, &H80, &H3C, &H30, &H41, &H1804, &H48, 8, &H4C, &H20}
        For index As Integer = 0 To fields.Length - 1 Step 2
            BitConverter.GetBytes(CUShort(fields(index + 1))).CopyTo(bytes, 1024 + fields(index))
        Next
        Encoding.Unicode.GetBytes("$Max").CopyTo(bytes, 1024 + &H50)
        BitConverter.GetBytes(&HFFFFFFFFUI).CopyTo(bytes, 1024 + &H68)
        Using reader As New BinaryReader(New MemoryStream(bytes, True))
            Dim record = Assert.Single(Run("DrameVelV4UrlZone", reader, "MftRecordScanTask", reader, 1024L + &H50))
            Assert.Equal(1024L, record.Item2)
            Assert.Equal(bytes.Skip(1024).Take(1024).ToArray(), Convert.FromBase64String(CStr(record.Item3("2"))))

            ' A sector end that no longer holds the update sequence number is a torn write.
            reader.BaseStream.Position = 1024 + 510 : reader.BaseStream.WriteByte(7)
            Assert.Empty(Run("DrameVelV4UrlZone", reader, "MftRecordScanTask", reader, 1024L + &H50))
        End Using
    End Sub

    Private Shared Function IndexOf(bytes As Byte(), pattern As Byte()) As Integer
        For index As Integer = 0 To bytes.Length - pattern.Length
            If bytes.Skip(index).Take(pattern.Length).SequenceEqual(pattern) Then Return index
        Next
        Return -1
    End Function

End Class
