Imports System.IO

''' <summary>
''' Parses one section at the given offset and collects its fields into a numbered dictionary. The
''' dictionary is serialized and stored in the context at the section's checkpoint.
''' </summary>
Friend NotInheritable Class DictionaryExporter2
    Inherits RecordValidatorBase

    Private m_columnParserState As RecordGroup

    Public Sub New(ByVal reader As BinaryReader, ByVal offset As Long, ByVal length As Long, ByVal state As DictionaryPersistence)
        Me._offset2 = offset
        Me._size = length
        Me._reader2 = reader
        Me._context = state
        Me._values = New List(Of String)
    End Sub

    Public Overrides Sub Parse()
        ' The kind is stored on the context before parsing, so it is set even when the section
        ' proves invalid.
        Me._context.SetKind(GetState())
        CreateParserState()
        ParseChainTable()
    End Sub

    Private Sub CreateParserState()
        Me.m_columnParserState = New RecordGroup(ToString())
        Me.m_columnParserState.AddItem(New CompactTableSchema())
        Me.m_columnParserState.AddItem(New AuxRecordLayout())
        Me.m_columnParserState.AddItem(New BlobTableSchema2())
    End Sub

    Private Sub ParseChainTable()
        Dim table As SectionReader2
        Dim values As Dictionary(Of Integer, Object)
        Dim parser As TableParser
        Dim checkpoint As Long
        Dim candidateBlock As Long = Me._offset2

        table = New SectionReader2(Me._reader2, candidateBlock)
        table.ReadSection(Me.m_columnParserState)

        ' An invalid section is reported, marks this record invalid and stores nothing.
        If Not (table.GetIsValid()) Then
            ErrorReporter2.CheckSection(table)
            Me._isValid = False
            Exit Sub
        End If

        If (table.HasMoreData()) Then
            AppendFormattedMessage(table, Me._values)
        End If

        parser = New TableParser(Me._reader2, table)
        parser.Parse()

        values = New Dictionary(Of Integer, Object)
        ' Kinds 2 and 3 share one field list. Any other kind leaves the dictionary empty, so at
        ' most the joined names are stored.
        Select Case table.GetSelectedColumn().GetTableKind()
            Case 1
                values = BuildKind1Values(parser)
            Case 2
                values = BuildKind2Values(parser)
            Case 3
                values = BuildKind2Values(parser)
        End Select

        ' Key 1 is never used by the builders, which use keys 2-8. Dictionary.Add would throw on a
        ' duplicate key.
        If Me._values.Count > 0 Then
            values.Add(1, JoinNames(Me._values))
        End If

        checkpoint = table.GetCheckpoint()
        ' A negative checkpoint means none was found, so the section's start offset is used as the
        ' storage key.
        If checkpoint < 0L Then
            checkpoint = table.GetStartOffset()
        End If

        Dim data As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(values)
        Me._context.StoreBytes(data, checkpoint)
    End Sub

    ''' <summary>
    ''' Field i is stored under key i + 2. The first failed check stops the loop, dropping later
    ''' fields but keeping those already added. Kind 1 has a seventh field (key 8) that kind 2
    ''' lacks.
    ''' </summary>
    Private Function BuildKind1Values(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(i)
            Select Case i
                Case 0
                    ' Field 0's own value is ignored. Key 2 gets the header length instead, and
                    ' only when the helper finds it above its minimum.
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328385), 3, field) Then
                        Exit For
                    End If
                Case 2
                    ' The bounds span the whole Long range, so no value is rejected for its size.
                    If Not ValidateLongRange(values, StringResources2.GetString(-1982252244), 4, field, Long.MinValue, Long.MaxValue) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982252193), 5, field) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateUriString(values, StringResources2.GetString(-1982252222), 6, field, False) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982252172), 7, field) Then
                        Exit For
                    End If
                Case 6
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982252185), 8, field) Then
                        Exit For
                    End If
            End Select
        Next

        Return values
    End Function

    Private Function BuildKind2Values(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        Dim values As New Dictionary(Of Integer, Object)

        For i As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(i)
            Select Case i
                Case 0
                    AddLongFieldIfAboveMinimum(values, 2, parser.GetHeader().GetHeaderLength())
                Case 1
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982328385), 3, field) Then
                        Exit For
                    End If
                Case 2
                    If Not ValidateLongRange(values, StringResources2.GetString(-1982252244), 4, field, Long.MinValue, Long.MaxValue) Then
                        Exit For
                    End If
                Case 3
                    If Not ValidateNonNegative(values, StringResources2.GetString(-1982252193), 5, field) Then
                        Exit For
                    End If
                Case 4
                    If Not ValidateUriString(values, StringResources2.GetString(-1982252222), 6, field, False) Then
                        Exit For
                    End If
                Case 5
                    If Not ValidateStringOrBlob(values, StringResources2.GetString(-1982252172), 7, field) Then
                        Exit For
                    End If
            End Select
        Next

        Return values
    End Function
End Class
