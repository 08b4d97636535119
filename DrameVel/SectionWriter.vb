''' <summary>
''' Checks one profile section from the binary reader and writes its fields to the dictionary store
''' as serialized bytes. Parse first sets the store's kind, then builds a record group with its
''' schema and reads the section at the stored offset into it. A failed read, or a field map without
''' the section's sort key, marks the writer invalid and returns before anything is stored.
''' Otherwise the map, plus any collected messages under key 1, is serialized and written at the
''' section's checkpoint.
''' </summary>
Friend NotInheritable Class SectionWriter
    Inherits RecordValidatorBase

    Private _profile As RecordGroup

    ''' <summary>
    ''' The id is kept as the offset the section is read from, and end is kept as the size.
    ''' </summary>
    Public Sub New(stream As IO.BinaryReader, id As Long, [end] As Long, dest As DictionaryPersistence)
        _offset2 = id
        _size = [end]
        _reader2 = stream
        _context = dest
        _values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        _context.SetKind(GetState())
        ReadProfileIntro()
        ReadProfileSection()
    End Sub

    Private Sub ReadProfileIntro()
        _profile = New RecordGroup(ToString())
        _profile.AddItem(New RecordSchema2())
    End Sub

    Private Sub ReadProfileSection()
        Dim x = _offset2
        Dim section = New SectionReader2(_reader2, x)
        section.ReadSection(_profile)
        If Not section.GetIsValid() Then
            ErrorReporter2.CheckSection(section)
            _isValid = False
            Return
        End If

        ' Extra data does not mark the section invalid; it only adds a message that is later
        ' joined under key 1.
        If section.HasMoreData() Then
            AppendFormattedMessage(section, _values)
        End If


        Dim dict As New Dictionary(Of Integer, Object)
        Dim created = New TableParser(_reader2, section)
        created.Parse()



        ' For any other table kind the map stays empty, so the key check below fails and the
        ' section is marked invalid.
        If section.GetSelectedColumn().GetTableKind() = 1 Then
            dict = ParseSection(created)
        End If

        If dict Is Nothing OrElse Not dict.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of MissingKeyError2)(dict, section.GetSelectedColumn().GetSortKey())
            _isValid = False
            Return
        End If

        If _values.Count > 0 Then
            ' ParseSection passes keys 2 to 8 to its helpers, so key 1 is left for the joined
            ' messages.
            dict.Add(1, JoinNames(_values))
        End If

        Dim bytes = section.GetCheckpoint()
        ' A negative checkpoint falls back to the section start; for example, a checkpoint of -1
        ' writes the bytes at GetStartOffset.
        If bytes < 0 Then
            bytes = section.GetStartOffset()
        End If
        Dim b = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(dict)
        _context.StoreBytes(b, bytes)
    End Sub

    Private Function ParseSection(profileSection As TableParser) As Dictionary(Of Integer, Object)
        Dim python As New Dictionary(Of Integer, Object)
        ' The record index picks the field and its key (index 0 gives key 2 and index 6 gives key
        ' 8); records past index 6 are ignored.
        For i = 0 To profileSection.GetRecords().Count - 1
            Dim anItem = profileSection.GetRecords()(i)
            Select Case i
                Case 0
                    ' Index 0 stores the header length, not the record itself.
                    AddLongFieldIfAboveMinimum(python, 2, profileSection.GetHeader().GetHeaderLength())
                Case 1
                    ' A failed check stops the loop, so the map keeps only the fields added before
                    ' it.
                    If Not ValidateNonNegative(python, "DefaultUnicodeFriendlyName", 3, anItem) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateUriString(python, "TimeStamp.Data1", 4, anItem, False) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateNonNegative(python, "Version", 5, anItem) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateBooleanFlag(python, "Flags", 6, anItem) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateBooleanFlag(python, "ConfigFlags", 7, anItem) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateUnixSeconds(python, "MasterDatFile", 8, anItem) Then Exit For
            End Select
        Next

        Return python
    End Function

End Class
