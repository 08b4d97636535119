Imports System.IO

''' <summary>
''' Column entries of one record. When the header flags are above 0x7F, secondary entries are read
''' first. Primary entries follow, and after them the entry lengths are computed.
''' </summary>
Friend NotInheritable Class ShellItemTable
    Implements RENLAVO.Utilities.IBinaryReadable

    Public Sub New(
        ByVal header As RecordHeader,
        ByVal dataStartOffset As Long,
        ByVal pageSize As Integer)
        Me._header = header
        Me._locatorOffset = dataStartOffset
        Me._pageSize = pageSize
        ' Example: an offset of 1000, a size of 24 and a length of 64 give an index offset of 1024
        ' and a data offset of 1064.
        Me._indexOffset = _header.GetOffset() + _header.GetSize()
        Me._dataOffset = _header.GetOffset() + _header.GetLength()
    End Sub

    Private _header As RecordHeader
    Public Function GetHeader() As RecordHeader
        Return Me._header
    End Function

    Private _indexOffset As Long
    Public Function GetIndexOffset() As Long
        Return Me._indexOffset
    End Function

    Private _dataOffset As Long
    Public Function GetDataOffset() As Long
        Return Me._dataOffset
    End Function

    Private _primaryEntries As New List(Of VersionInfo)()
    Public Function GetPrimaryEntries() As IReadOnlyList(Of VersionInfo)
        Return Me._primaryEntries.AsReadOnly()
    End Function

    Private _secondaryEntries As New List(Of VersionInfo)()
    Public Function GetSecondaryEntries() As IReadOnlyList(Of VersionInfo)
        Return Me._secondaryEntries.AsReadOnly()
    End Function

    Private _streamLength As Long
    Private _firstMinor As Long
    Private _secondaryStart As Long
    Private _primaryStart As Long
    Private _locatorOffset As Long
    Private _pageSize As Integer

    ''' <summary>
    ''' Counts only platform values above zero. Zero and negative values do not count.
    ''' </summary>
    Public Function AnyEntryNonEmpty() As Boolean
        For Each entry As VersionInfo In Me._primaryEntries
            If entry.GetPlatform() > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Sub ReadFrom(ByVal br As BinaryReader) Implements RENLAVO.Utilities.IBinaryReadable.ReadFrom
        br.BaseStream.Seek(Me._dataOffset, SeekOrigin.Begin)
        Me._streamLength = br.BaseStream.Length
        ' The flags serve both as the switch for secondary entries and as the last secondary
        ' column index.
        If Me._header.GetFlags() > &H7F Then
            Me.ReadSecondaryEntries(br)
        End If
        Me.ReadPrimaryEntries(br)
        Me.ComputeEntryLengths(br)
    End Sub

    ''' <summary>
    ''' Entries are keyed by major. A duplicate major throws from Dictionary.Add. Any other kind
    ''' returns an empty map.
    ''' </summary>
    Public Function BuildEntryMap(ByVal kind As CharClass) As Dictionary(Of Integer, VersionInfo)
        Dim map As New Dictionary(Of Integer, VersionInfo)()
        Select Case kind
            Case CharClass.Latin1
                For Each entry As VersionInfo In Me._secondaryEntries
                    map.Add(CInt(entry.GetMajor()), entry)
                Next
            Case CharClass.Wide
                For Each entry As VersionInfo In Me._primaryEntries
                    map.Add(CInt(entry.GetMajor()), entry)
                Next
        End Select
        Return map
    End Function

    Private Sub ReadSecondaryEntries(ByVal br As BinaryReader)
        Me._secondaryStart = br.BaseStream.Position

        ' The counter is incremented before use, so the first column gets 0x80.
        Dim columnIndex As Integer = &H7F
        Dim relativeOffset As Integer

        Do
            If br.BaseStream.Position > Me._streamLength Then
                Exit Do
            End If

            columnIndex += 1
            Dim col As New VersionInfo
            col.SetMajor(CShort(columnIndex))
            ' Each entry is a 2-byte length followed by that many bytes, so the offset advances by
            ' length + 2. Example: lengths of 5 and 3 give offsets 0 and 7.
            col.SetMinor(CShort(relativeOffset))
            col.SetBuild(br.ReadInt16)
            If Not BinaryValueReader.IsLatin1Character(col.GetMajor()) Then
                Exit Do
            End If

            Me._secondaryEntries.Add(col)
            br.BaseStream.Seek(CLng(col.GetBuild()), SeekOrigin.Current)
            relativeOffset += col.GetBuild() + 2
            ' Stops after the column whose index equals the header flags.
            If columnIndex = Me._header.GetFlags() Then
                Exit Do
            End If
        Loop
    End Sub

    Private Sub ReadPrimaryEntries(ByVal br As BinaryReader)
        Me._primaryStart = br.BaseStream.Position

        ' The loop stops once the position reaches the primary start plus the first entry's
        ' offset, so that offset marks where the entry array ends.
        Do
            If br.BaseStream.Position > Me._streamLength Then
                Exit Do
            End If
            Dim col As New VersionInfo
            col.SetMajor(br.ReadInt16())
            Dim temp As Short = br.ReadInt16()
            ' The low 12 bits are the offset and the high 4 bits the platform. Example: 0x3010
            ' gives offset 16 and platform 3.
            col.SetMinor(CShort(temp And &HFFF))
            col.SetPlatform(CShort((temp And &HF000S) >> 12))
            If Not BinaryValueReader.IsWideCharacter(col.GetMajor()) Then
                Exit Do
            End If
            Me.AddPrimaryEntry(col)
        Loop Until br.BaseStream.Position >= Me._primaryStart + Me._firstMinor
    End Sub

    Private Sub AddPrimaryEntry(ByVal entry As VersionInfo)
        If Me._primaryEntries.Count = 0 Then
            Me._firstMinor = entry.GetMinor()
        End If
        Me._primaryEntries.Add(entry)
    End Sub

    ''' <summary>
    ''' Each length is the next entry's offset minus this entry's offset. Example: offsets 16 and 40
    ''' give 24. The last entry runs to the located record start, or to the end of the stream when
    ''' there is no locator. Every length is capped.
    ''' </summary>
    Private Sub ComputeEntryLengths(ByVal br As BinaryReader)
        If Me._primaryEntries.Count = 0 Then
            Return
        End If

        Dim lastColumnIndex As Integer = Me._primaryEntries.Count - 1
        For i As Integer = 0 To lastColumnIndex
            Dim col As VersionInfo = Me._primaryEntries(i)
            Dim length As Long = 0

            If i <> (Me._primaryEntries.Count - 1) Then
                length = CShort(Me._primaryEntries(i + 1).GetMinor() - col.GetMinor())
            Else
                col.SetIsPrerelease(True)
                Dim dataStartOffset As Long = Me._primaryStart + col.GetMinor()
                If Me._locatorOffset <> 0 Then
                    Dim locator As New RecordLocator2(br, Me._locatorOffset, Me._pageSize)
                    length = locator.FindRecordStart() - dataStartOffset
                Else
                    length = Me._streamLength - dataStartOffset
                End If
            End If

            Dim maxLength As Integer = Me.GetMaxEntryLength(Me._pageSize)
            If length > maxLength Then
                length = maxLength
            End If

            col.SetBuild(CInt(length))
        Next
    End Sub

    ''' <summary>
    ''' Example: a page size of 4096 caps lengths at 4056 (minus 0x28). A page size of 16384 caps
    ''' them at 16304 (minus 0x50).
    ''' </summary>
    Private Function GetMaxEntryLength(ByVal pageSize As Integer) As Integer
        Dim result As Integer
        If pageSize >= 4096 AndAlso pageSize <= 8192 Then
            result = pageSize - &H28
        Else
            result = pageSize - &H50
        End If
        Return result
    End Function
End Class
