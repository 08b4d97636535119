Imports System.Net
Imports System.Security.Cryptography
Imports RENLAVO.Utilities.Configuration
Imports RENLAVO.Utilities.Cryptography

Public Class ServiceTests

    <Fact>
    Public Sub XmlConfigStoresValuesSurvivesACorruptFileAndMakesMissingMembers()
        Dim config As New XmlConfig()
        Try
            Assert.Equal(5, config.GetInt32("Blocks", 5))
            config.SetValue("Blocks", 7)
            config.SetValue("Name", "case one")
            Assert.Equal(7, New XmlConfig().GetInt32("Blocks", 5))
            Assert.Equal("case one", config.GetString("Name"))
            config.SetValue("Flag", "maybe")
            Assert.True(config.GetBoolean("Flag", True))
            Assert.Equal("True", config.GetString("Flag"))

            IO.File.WriteAllText(config.FilePath, "<doc><members>")
            Assert.Equal(3, config.GetInt32("Blocks", 3))
            IO.File.WriteAllText(config.FilePath, "<doc><assembly /></doc>")
            config.SetValue("Blocks", 9)
            Assert.Equal(9, config.GetInt32("Blocks", 3))
        Finally
            Directory.Delete(Path.GetDirectoryName(config.FilePath), True)
        End Try
    End Sub

    ''' <summary>
    ''' Serves the version file at a free loopback port while the check runs.
    ''' </summary>
    Private Shared Function CheckUpdate(versionFile As String) As SoftwareUpdate
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim product As String = Path.GetFileNameWithoutExtension(GetType(ServiceTests).Assembly.Location)
        Using listener As New HttpListener()
            listener.Prefixes.Add($"http://localhost:{port}/")
            listener.Start()
            Dim served = Threading.Tasks.Task.Run(Sub()
                                                      Dim context = listener.GetContext()
                                                      Dim body = Encoding.UTF8.GetBytes(If(context.Request.Url.AbsolutePath = $"/version/{product}.txt", versionFile, String.Empty))
                                                      context.Response.OutputStream.Write(body, 0, body.Length)
                                                      context.Response.Close()
                                                  End Sub)
            SoftwareUpdate.UpdateUrl = $"http://localhost:{port}/version/" & "{0}.txt"
            Dim update As New SoftwareUpdate(GetType(ServiceTests).Assembly)
            update.IsUpdateAvailable()
            served.Wait(5000)
            Return update
        End Using
    End Function

    <Fact>
    Public Sub SoftwareUpdateReadsTheVersionFile()
        Dim update = CheckUpdate(String.Join(Environment.NewLine, "99.1.0.0", "2024-03-04", "ABCDEF", "http://localhost/setup.exe"))
        Assert.Equal(New Version(99, 1, 0, 0), update.AvailableVersion)
        Assert.True(update.AvailableVersion > update.CurrentVersion)
        Assert.Equal(New Date(2024, 3, 4), update.ReleaseDate)
        Assert.Equal("ABCDEF", update.Hash)
        Assert.Equal("http://localhost/setup.exe", update.DownloadUrl)
    End Sub

    <Theory>
    <InlineData("99.1.0.0")>
    <InlineData("not a version|2024-03-04|A|B")>
    Public Sub SoftwareUpdateRejectsMalformedVersionFiles(versionFile As String)
        Dim update = CheckUpdate(versionFile.Replace("|", Environment.NewLine))
        Assert.False(update.IsUpdateAvailable())
        Assert.Equal(New Version(), update.AvailableVersion)
    End Sub

    <Fact>
    Public Sub HashingComputesDigestsAndHmacs()
        Dim key = Enumerable.Repeat(CByte(&HB), 20).ToArray()
        Dim data = Encoding.ASCII.GetBytes("Hi There")
        Assert.Equal("B0344C61D8DB38535CA8AFCEAF0BF12B881DC200C9833DA726E9376C2E32CFF7", BitConverter.ToString(Hashing.HMACSHA256(data, key)))
        Assert.Equal("9294727A3638BB1C13F48EF8158BFC9D", BitConverter.ToString(Hashing.HMACMD5(data, key.Take(16).ToArray())))
        Assert.Equal("A9993E364706816ABA3E25717850C26C9CD0D89D", BitConverter.ToString(Hashing.SHA1(Encoding.ASCII.GetBytes("abc"))))
    End Sub

    <Fact>
    Public Sub CiphersRoundTripAndMatchKnownOutput()
        Dim plain = Encoding.UTF8.GetBytes("browser history 123")
        Using aes As New Cryptography.AesManaged(Enumerable.Range(0, 32).Select(Function(i) CByte(i)).ToArray(), New Byte(15) {})
            Assert.Equal(plain, aes.Decrypt(aes.Encrypt(plain)))
            Dim encrypted As New MemoryStream(), decrypted As New MemoryStream()
            aes.EncryptStream(New MemoryStream(plain), encrypted)
            aes.DecryptStream(New MemoryStream(encrypted.ToArray()), decrypted)
            Assert.Equal(plain, decrypted.ToArray())
        End Using
        Using aes As New AesCrypto("password", Encoding.ASCII.GetBytes("saltsalt"))
            Assert.Equal(plain, aes.DecryptBytes(aes.EncryptBytes(plain)))
        End Using
        Using rc4 As New RC4Managed(Encoding.ASCII.GetBytes("Key"))
            Assert.Equal("BBF316E8D940AF0AD3", BitConverter.ToString(rc4.Encrypt(Encoding.ASCII.GetBytes("Plaintext"))))
            Assert.Equal("Plaintext", Encoding.ASCII.GetString(rc4.Decrypt(rc4.Encrypt(Encoding.ASCII.GetBytes("Plaintext")))))
        End Using
        Dim key = Enumerable.Range(1, 24).Select(Function(i) CByte(i * 3)).ToArray(), iv = New Byte(7) {}
        Using des As New TripleDESCryptoServiceProvider() With {.Key = key, .IV = iv}, encryptor = des.CreateEncryptor()
            Using decryptor As New TripleDESCrypto(key, iv)
                Assert.Equal(plain, decryptor.DecryptBytes(encryptor.TransformFinalBlock(plain, 0, plain.Length)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CiphersRejectBadKeysAndData()
        Dim ex = Assert.Throws(Of ArgumentException)(Function() New Cryptography.AesManaged(New Byte(15) {}, New Byte(15) {}))
        Assert.Contains("key", ex.Message)
        Using aes As New Cryptography.AesManaged(New Byte(31) {}, New Byte(15) {})
            Assert.Throws(Of ArgumentException)(Function() aes.Encrypt(New Byte() {}))
            Assert.Throws(Of ArgumentNullException)(Sub() aes.EncryptStream(Nothing, New MemoryStream()))
            Assert.ThrowsAny(Of Exception)(Function() aes.Decrypt(New Byte(16) {}))
        End Using
        Assert.Throws(Of ArgumentNullException)(Function() New RC4Managed(Nothing))
    End Sub

End Class
