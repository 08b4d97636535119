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

    Private Shared Function IndexOf(bytes As Byte(), pattern As Byte()) As Integer
        For index As Integer = 0 To bytes.Length - pattern.Length
            If bytes.Skip(index).Take(pattern.Length).SequenceEqual(pattern) Then Return index
        Next
        Return -1
    End Function

End Class
