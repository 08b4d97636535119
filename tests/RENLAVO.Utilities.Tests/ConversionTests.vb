Imports RENLAVO.Utilities.Converters
Imports RENLAVO.Utilities.Decoders.Twitter
Imports RENLAVO.Utilities.Encoders
Imports RENLAVO.Utilities.SourceUtils

Public Class ConversionTests

    <Fact>
    Public Sub BitConverterConvertsHexBytesNumbersAndByteOrder()
        Assert.Equal(New Byte() {&HA, &HBC}, BitConverter.ToByteArray("abc"))
        Assert.Equal("0ABC", BitConverter.ToString(New Byte() {&HA, &HBC}))
        Assert.Equal(&H3412US, BitConverter.SwapEndian(&H1234US))
        Assert.Equal(&H78563412UI, BitConverter.SwapEndian(&H12345678UI))
        Assert.Equal(New Byte() {3, 2, 1}, BitConverter.SwapEndian(New Byte() {1, 2, 3}))
        Assert.Equal(&H1020304, BitConverter.ToInt32BigEndian({0, 1, 2, 3, 4}, 1))
        Assert.Equal(4294967298L, BitConverter.ToInt64(2UI, 1UI))
        Assert.Equal(&H1AB, BitConverter.ToInt32("1ab"))
        Assert.Equal("1A00", BitConverter.PadToBits("1A", 16))
        Assert.Equal("hi", BitConverter.ToUnicodeString(Encoding.Unicode.GetBytes("hi" & ChrW(0))))
        Assert.Equal(New Byte() {0, 0, 0, 0, 0, 0, 1, 2}, BitConverter.ULongToBytesBigEndian(&H102UL))
    End Sub

    <Theory>
    <InlineData("0x12")>
    <InlineData("G1")>
    <InlineData("")>
    Public Sub BitConverterRejectsBadHexWithoutThrowing(text As String)
        Assert.Null(BitConverter.ToByteArray(text))
        Assert.Equal(0, BitConverter.ToInt32(text))
        Assert.False(BitConverter.IsHexString(text))
    End Sub

    <Fact>
    Public Sub DateConverterReadsAndWritesTimestampFormats()
        Dim epoch As New Date(1970, 1, 1)
        Assert.Equal(epoch, DateConverter.FromFiletime(116444736000000000L))
        Assert.Equal(116444736000000000L, DateConverter.ToFiletime(epoch))
        Assert.Equal(New Date(2023, 11, 14, 22, 13, 20), DateConverter.FromFiletime(&HC66D0000, &H1DA1747))
        Assert.Equal(epoch.AddSeconds(1700000000), DateConverter.FromUnixSeconds(1700000000L))
        Assert.Equal(1700000000123L, DateConverter.ToUnixMilliSeconds(DateConverter.FromUnixMilliseconds(1700000000123L)))
        Assert.Equal(New Date(1601, 1, 1, 0, 0, 1), DateConverter.FromGoogleTime(1000000L))
        Assert.Equal(New Date(2001, 1, 2), DateConverter.FromMacAbsolute(86400.0))
        Assert.Equal(New Date(1980, 1, 1), DateConverter.FromMsDos(&H210000UI))
        Assert.Equal(New Date(1980, 1, 1), DateConverter.FromWinDos(&H21UI))
        Assert.Equal(New Date(1980, 1, 1), DateConverter.FromWinDosBE(&H2100UI))
        Dim patterns = DateTimePatterns.GetAllDateTimePatterns()
        Assert.Contains("yyyy-mm-dd hh24 MI SS", patterns)
        Assert.Equal(patterns.Length, patterns.Distinct().Count())
    End Sub

    <Fact>
    Public Sub DateConverterMapsEmptyInvalidAndOutOfRangeValues()
        Assert.Equal(DateConverter.DateEmpty, DateConverter.FromFiletime(0L))
        Assert.Equal(DateConverter.DateMaximum, DateConverter.FromFiletime(Long.MaxValue))
        Assert.Equal(DateConverter.DateEmpty, DateConverter.FromMsDos(&H1E00000UI))
        Assert.Equal(DateConverter.DateMaximum, DateConverter.FromGoogleTime(Long.MaxValue))
    End Sub

    <Theory>
    <InlineData(New Byte() {&H61, &HC3, &HA9}, False, "aé", 3)>
    <InlineData(New Byte() {&H41, &H42, 0, &H43}, False, "AB", 2)>
    <InlineData(New Byte() {&H41, &H42, &HE2, &H82, &H43}, True, "AB", 2)>
    Public Sub Utf8ValidatorDecodesCutsAtNulAndStopsAtBadByte(bytes As Byte(), bad As Boolean, text As String, length As Integer)
        Dim validator As New UTF8Validator(bytes)
        Assert.Equal(bad, validator.DecoderException)
        Assert.Equal(text, validator.Value)
        Assert.Equal(length, validator.Length)
        Assert.Equal(bytes.Length, validator.OriginalLength)
    End Sub

    <Fact>
    Public Sub EncodersRoundTrip()
        Dim data As Byte() = {0, 1, 2, 250, 255, 0, 0, 0, 0, 7}
        Assert.Equal(data, Base32.Decode(Base32.Encode(data)))
        Assert.Equal("MZXW6===", Base32.Encode(Encoding.ASCII.GetBytes("foo")))
        Assert.Equal(New Byte() {1, 250, 255}, Base62.Decode(Base62.Encode(New Byte() {1, 250, 255})))
        Dim ascii85 As New Ascii85()
        Dim encoded As String = ascii85.Encode(Encoding.UTF8.GetBytes("Man " & New String(ChrW(0), 4) & "sure."))
        Assert.Equal("<~9jqo^zF*2M7/c~>", encoded)
        Assert.Equal("Man " & New String(ChrW(0), 4) & "sure.", ascii85.Decode(encoded))
        Assert.DoesNotContain(ascii85.Encode(New Byte(199) {}).Split(ControlChars.Lf), Function(line) line.Length > 75)
        Assert.Equal("Uryyb, Jbeyq!", ROT13.Encode("Hello, World!"))
    End Sub

    <Fact>
    Public Sub EncodersRejectBadInput()
        Assert.Throws(Of ArgumentException)(Function() Base32.Decode("MZ1W6==="))
        Assert.Throws(Of FormatException)(Function() New Ascii85().Decode("9jqo^"))
        Assert.Throws(Of FormatException)(Function() New Ascii85().Decode("<~9jzq~>"))
    End Sub

    <Fact>
    Public Sub SnowflakeSplitsTimeDataCenterAndSequence()
        Dim id As Long = (1000L << 22) Or (3L << 17) Or (5L << 12) Or 7L
        Dim flake As New Snowflake(id)
        Assert.True(flake.IsValid)
        Assert.Equal(DateConverter.FromUnixMilliseconds(1288834975657L), flake.Timestamp)
        Assert.Equal(3, flake.DataCenterId)
        Assert.Equal(5, flake.WorkerId)
        Assert.Equal(7, flake.SequenceNumber)
    End Sub

    <Fact>
    Public Sub HelpersConvertNullablesDumpBytesAndSectorAddresses()
        Assert.Null(ConvertNullable.ToInt32(Nothing))
        Assert.Equal(12, ConvertNullable.ToInt32("12"))
        Assert.Null(ConvertNullable.ToGuid("not a guid"))
        Assert.Null(ConvertNullable.ToDouble(New Object()))
        Assert.Equal(1L, Calculation.LbaFromAddress(1000))
        Assert.Equal(1024L, Calculation.AddressFromLba(2))

        Dim file As String = Path.GetTempFileName()
        Try
            DebugHelper.DumpBytes(New BinaryReader(New MemoryStream(Enumerable.Range(0, 10).Select(Function(i) CByte(i)).ToArray())), 4, 2, file)
            Assert.Equal("02 03 04 05 06 07 # 4", IO.File.ReadAllText(file).TrimEnd())
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' WinHex.exe is not installed here, so LoadFile throws on starting it, after the script is
    ''' written.
    ''' </summary>
    <Fact>
    Public Sub WinHexScriptOpensTheFileAndJumpsToTheOffset()
        Dim before As String() = Directory.GetFiles(Path.GetTempPath(), "*.whs")
        Assert.Throws(Of InvalidOperationException)(Sub() Call New WinHexScript().LoadFile("/cases/disk.dd", 4096))
        Dim script As String = Directory.GetFiles(Path.GetTempPath(), "*.whs").Except(before).Single()
        Try
            Assert.Equal({"OpenFileNP(""/cases/disk.dd"")", "Jump(4096)"}, IO.File.ReadAllLines(script))
        Finally
            IO.File.Delete(script)
            IO.File.Delete(Path.ChangeExtension(script, Nothing))
        End Try
    End Sub

End Class
