' Reads one block through SectionReader2 and TableParser, turns its fields into a dictionary keyed
' by small integers, and serializes it with DictionarySerializer for storage in the
' DictionaryPersistence. Parse drives the work: it sets the context's kind, builds the RecordGroup
' that ReadSection fills, then reads. A corrupt block sets _isValid to False and stores nothing.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class MetadataBlockWriter
    Inherits RecordValidatorBase

    Private _recordGroup As RecordGroup

    Public Sub New(ByVal stream As BinaryReader, ByVal fromPosition As Long, ByVal toPosition As Long, ByVal sb As DictionaryPersistence)
        Me._offset2 = fromPosition
        Me._size = toPosition
        Me._reader2 = stream
        Me._context = sb
        Me._values = New List(Of String)()
    End Sub

    Public Overrides Sub Parse()
        Me._context.SetKind(Me.GetState())
        ' Must run before ReadBlock, which hands _recordGroup to ReadSection.
        Me.CreateRecordGroup()
        Me.ReadBlock()
    End Sub

    Private Sub CreateRecordGroup()
        Me._recordGroup = New RecordGroup(Me.ToString())
        Me._recordGroup.AddItem(New AssemblyTableSchema())
    End Sub

    Private Sub ReadBlock()
        Dim reader As New SectionReader2(Me._reader2, Me._offset2)
        reader.ReadSection(Me._recordGroup)                                         'Block aus dem Stream holen
        If Not reader.GetIsValid() Then
            ErrorReporter2.CheckSection(reader)
            Me._isValid = False
            Return                                                                  'Block korrupt -> es wird nichts geparsed
        End If
        If reader.HasMoreData() Then
            ' Messages gathered into _values here are joined under key 1 further down.
            Me.AppendFormattedMessage(reader, Me._values)
        End If
        Dim dataReader As New TableParser(Me._reader2, reader)                     'DataReader
        dataReader.Parse()                                                          'DataReader initialisieren
        Dim dict As New Dictionary(Of Integer, [Object])()                          'Das Ergebnis
        'Werte auslesen
        If reader.GetSelectedColumn().GetTableKind() = 1 Then
            dict = Me.ParseRecords(dataReader)
        End If
        If Me._values.Count > 0 Then
            ' Add cannot clash here because ParseRecords only uses keys 2 to 8.
            dict.Add(1, Me.JoinNames(Me._values))
        End If

        Dim checkpoint As Long = reader.GetCheckpoint()
        ' A negative checkpoint is replaced with the block's start offset as the storage position.
        If checkpoint < 0 Then checkpoint = reader.GetStartOffset()

        Dim buffer() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(dict)
        Me._context.StoreBytes(buffer, checkpoint)
    End Sub

    ''' <summary>
    ''' Record index i maps to key i + 2: index 0 stores the header length rather than its own
    ''' value, and index 6 stores Preceded under key 8. Indices from 7 on are ignored. A failed
    ''' check returns at once, so if ServiceType at index 2 fails, only what indices 0 and 1 added
    ''' remains.
    ''' </summary>
    Private Function ParseRecords(ByVal reader As TableParser) As Dictionary(Of Integer, [Object])
        Dim dict As New Dictionary(Of Integer, [Object])()
        ' With no records, max is -1, the loop never runs and an empty dictionary is returned.
        Dim max As Integer = reader.GetRecords().Count - 1
        For i As Integer = 0 To max
            Dim block As FieldValue = reader.GetRecords()(i)
            Select Case i
                Case 0
                    Me.AddLongFieldIfAboveMinimum(dict, 2, reader.GetHeader().GetHeaderLength())
                Case 1
                    If Not Me.ValidateStringOrBlob(dict, "Name", 3, block) Then
                        Return dict
                    End If
                Case 2
                    If Not Me.ValidateStringOrBlob(dict, "ServiceType", 4, block) Then
                        Return dict
                    End If
                Case 3
                    If Not Me.ValidateNonNegative(dict, "Disabled", 5, block) Then
                        Return dict
                    End If
                Case 4
                    If Not Me.ValidateTimestampResolution(dict, "TimeCreated", 6, block, TimestampResolution.Seconds) Then
                        Return dict
                    End If
                Case 5
                    If Not Me.ValidateTimestampResolution(dict, "TimeChanged", 7, block, TimestampResolution.Seconds) Then
                        Return dict
                    End If
                Case 6
                    If Not Me.ValidateStringOrBlob(dict, "Preceded", 8, block) Then
                        Return dict
                    End If
                Case Else
            End Select
        Next
        Return dict
    End Function

End Class
