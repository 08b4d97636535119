Imports System.IO

Friend NotInheritable Class ShellPropertyTask
    Inherits RecordReader

    Public Sub New(
        ByVal br As BinaryReader,
        ByVal startdef As Long,
        ByVal offset As Long,
        ByVal tcf As DictionaryPersistence)
        MyBase.New()
        Me._offset2 = startdef
        Me._size = offset
        Me._reader2 = br
        Me._context = tcf
    End Sub

    Public Overrides Sub Parse()
        Me._context.SetKind(Me.GetState())
        Me.ReadMetadata()
    End Sub

    ''' <summary>
    ''' An enabled header, or empty content, marks the task invalid and stores nothing. Keys 0, 1
    ''' and 2 hold the creation ticks, the last write time and the content. The data is stored at
    ''' the definition offset.
    ''' </summary>
    Private Sub ReadMetadata()
        Dim header As New ArchiveEntryReader(_reader2, Me._offset2, Me._size)
        If header.IsEnabled() Then
            Me._isValid = False
            Exit Sub
        End If

        Dim metadata As New Dictionary(Of Integer, Object)()
        metadata.Add(0, header.GetCreationTicks())
        metadata.Add(1, header.GetLastWriteTime())

        If Not String.IsNullOrEmpty(header.GetContent()) Then
            metadata.Add(2, header.GetContent())
        Else
            Me._isValid = False
            Exit Sub
        End If

        Dim data() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(metadata)
        Me._context.StoreBytes(data, Me._offset2)
    End Sub
End Class
