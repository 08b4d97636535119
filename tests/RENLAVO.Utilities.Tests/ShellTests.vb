Imports RENLAVO.Utilities.Shell
Imports RENLAVO.Utilities.Serialization.PropertyStore

Public Class ShellTests

    Private Shared Function Item(ParamArray parts As Object()) As Byte()
        Dim data As New List(Of Byte)
        For Each part As Object In parts
            If TypeOf part Is String Then
                data.AddRange(Encoding.UTF8.GetBytes(CStr(part)))
            ElseIf TypeOf part Is Byte() Then
                data.AddRange(CType(part, Byte()))
            Else
                data.Add(CByte(part))
            End If
        Next
        Return data.ToArray()
    End Function

    ''' <summary>
    ''' An ID list: each item's data with its 2-byte size, then the terminator.
    ''' </summary>
    Private Shared Function IdList(ParamArray items As Byte()()) As Byte()
        Dim ms As New MemoryStream()
        For Each data As Byte() In items
            ms.Write(System.BitConverter.GetBytes(CUShort(data.Length + 2)), 0, 2)
            ms.Write(data, 0, data.Length)
        Next
        ms.Write({0, 0}, 0, 2)
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' A file system item: modified time, attributes, short name and a &amp;HBEEF0004 block with
    ''' created and accessed times and the long name.
    ''' </summary>
    Private Shared Function FileItem(type As Byte, name As String) As Byte()
        Dim dos As UInteger = &H20005A21UI ' 2025-01-01 04:00:00, date in the low word
        Dim head As Byte() = Item(type, 0, New Byte(3) {}, System.BitConverter.GetBytes(dos), System.BitConverter.GetBytes(CShort(IO.FileAttributes.Archive)), name.ToUpperInvariant(), 0)
        Dim block As Byte() = Item(New Byte(1) {}, System.BitConverter.GetBytes(3S), System.BitConverter.GetBytes(&HBEEF0004), System.BitConverter.GetBytes(dos), System.BitConverter.GetBytes(dos), System.BitConverter.GetBytes(18S), Encoding.Unicode.GetBytes(name & ChrW(0)))
        Return Item(head, block, System.BitConverter.GetBytes(CShort(head.Length + 2)))
    End Function

    Private Shared Function ReadList(bytes As Byte()) As ItemIDList
        Dim list As New ItemIDList(CUShort(bytes.Length))
        list.ReadFrom(New BinaryReader(New MemoryStream(bytes)))
        Return list
    End Function

    <Fact>
    Public Sub IdListsUnderMyComputerAndNetworkGivePathTimesAndAttributes()
        Dim bytes = IdList(Item(&H1F, &H50, ShellFolder.CLSIDMyComputer.ToByteArray()), Item(&H2F, "C:\", 0, New Byte(18) {}),
                           FileItem(&H31, "Users"), FileItem(&H32, "notes.txt"))
        Dim list = ReadList(bytes)
        Dim reader As New ItemIDListReader()
        reader.ReadFromIDList(list.Items)

        Assert.Equal(4, list.Items.Count)
        Assert.Equal("C:\Users\notes.txt", reader.FullPath)
        Assert.Equal(New Date(2025, 1, 1, 4, 0, 0), reader.LastModified)
        Assert.Equal(New Date(2025, 1, 1, 4, 0, 0), reader.Created)
        Assert.Equal(IO.FileAttributes.Archive, reader.Attributes)
        Assert.Equal("My Computer", ShellFolder.GetDisplayName(reader.ClsId))
        Assert.Equal(bytes, ToPIDLBytes(list))

        reader.ReadFromIDList(ReadList(IdList(Item(&H1F, &H50, ShellFolder.CLSIDNetworkComputersAndDevices.ToByteArray()), Item(&HC3, 1, 0, "\\server\share", 0, "net", 0, "desc", 0),
                                              FileItem(&H31, "Docs 2024"), FileItem(&H32, "a.txt"))).Items)
        Assert.Equal("\\server\share\Docs 2024\a.txt", reader.FullPath)
    End Sub

    <Fact>
    Public Sub IdListUnderInternetExplorerGivesUrl()
        Dim site = Item(&H61, 0, System.BitConverter.GetBytes(1252), Encoding.Unicode.GetBytes("http://example.test/" & ChrW(0)), 0, 0)
        Dim reader As New ItemIDListReader()
        reader.ReadFromIDList(ReadList(IdList(Item(&H1F, 0, ShellFolder.CLSIDInternetExplorer.ToByteArray()), site)).Items)

        Assert.Equal("http://example.test/", reader.FullPath)
        Assert.Equal(1252, reader.CodePage)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub TruncatedIdListIsRejected(declareOnlyWhatIsLeft As Boolean)
        Dim bytes = IdList(Item(&H1F, &H50, ShellFolder.CLSIDMyComputer.ToByteArray())).Take(10).ToArray()
        Dim list As New ItemIDList(CUShort(If(declareOnlyWhatIsLeft, bytes.Length, 22)))
        Assert.Throws(Of InvalidItemIDListException)(Sub() list.ReadFrom(New BinaryReader(New MemoryStream(bytes))))
    End Sub

    <Fact>
    Public Sub HiddenItemsDecodeKnownBlocksKeepUnknownAndStopAtTruncatedOne()
        Dim times = Item(System.BitConverter.GetBytes(CInt(IO.FileAttributes.ReadOnly)), System.BitConverter.GetBytes(New Date(2020, 5, 6).ToFileTimeUtc()),
                         System.BitConverter.GetBytes(New Date(2021, 5, 6).ToFileTimeUtc()), System.BitConverter.GetBytes(New Date(2022, 5, 6).ToFileTimeUtc()))
        Dim ms As New MemoryStream()
        For Each block In {Item(System.BitConverter.GetBytes(CUShort(8 + times.Length)), 1, 0, System.BitConverter.GetBytes(&HBEEF0025), times),
                           Item(System.BitConverter.GetBytes(10US), 0, 0, System.BitConverter.GetBytes(&HBEEF00F0), 7, 7),
                           Item(System.BitConverter.GetBytes(40US), 0, 0, System.BitConverter.GetBytes(&HBEEF0013))}
            ms.Write(block, 0, block.Length)
        Next
        Dim items As New HiddenItems(Encoding.UTF8)
        Assert.True(items.TryRead(New BinaryReader(New MemoryStream(ms.ToArray()))))

        Assert.Equal(2, items.Count)
        Dim dated = items.GetHiddenItem(Of HiddenItem25)()
        Assert.Equal(IO.FileAttributes.ReadOnly, dated.FileAttributes)
        Assert.Equal(New Date(2021, 5, 6), dated.ModifiedTime)
        Assert.Equal(10, items.GetHiddenItem(Of HiddenItemUnknown)().Data.Length)
        Assert.Contains("""Id"":""0xBEEF0025""", Newtonsoft.Json.JsonConvert.SerializeObject(dated))
    End Sub

    <Fact>
    Public Sub PropertyStoreReadsStoragesUntilTerminator()
        Dim value = Item(System.BitConverter.GetBytes(0), System.BitConverter.GetBytes(4), 0, System.BitConverter.GetBytes(CUShort(PropVariantType.VT_UI4)), 0, 0, System.BitConverter.GetBytes(42))
        value = Item(System.BitConverter.GetBytes(value.Length), value.Skip(4).ToArray())
        Dim storage = Item(New Byte(3) {}, System.BitConverter.GetBytes(&H53505331), FormatId.SummaryInformation.ToByteArray(), value, New Byte(3) {})
        storage = Item(System.BitConverter.GetBytes(storage.Length), storage.Skip(4).ToArray())
        Dim bytes = Item(storage, New Byte(3) {}, &HEE)

        Dim store As New PropertyStoreItem(Encoding.UTF8)
        Dim reader As New BinaryReader(New MemoryStream(bytes))
        Assert.True(store.TryRead(reader))

        Assert.Single(store.PropertyStore)
        Assert.Equal(FormatId.SummaryInformation, store.PropertyStore(0).FormatId)
        Assert.Equal(42UI, store.PropertyStore(0).Values("4"))
        Assert.Equal(bytes.Length - 1, reader.BaseStream.Position)

        ' A currency value carries four decimal places.
        Dim currency As New TypedPropertyValue(1252)
        Assert.True(currency.TryRead(New BinaryReader(New MemoryStream(Item(System.BitConverter.GetBytes(CUShort(PropVariantType.VT_CY)), 0, 0, System.BitConverter.GetBytes(123450L))))))
        Assert.Equal(12.345D, currency.Value)
    End Sub

End Class
