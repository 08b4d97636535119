' Parses one XML-encoded record from a byte range of a stream and passes the outcome to the owning
' DictionaryPersistence. Parse first reports GetState to the parent through SetKind, then
' AnalyzeContent reads the range with XmlRecordReader. A record that fails to parse, or whose root
' lacks any of three looked-up attributes, is marked invalid. Otherwise the root's attributes are
' serialized and stored under the range's start offset.
Imports System.IO
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Serialization

Friend NotInheritable Class DictionaryRecord
    Inherits RecordReader

    ''' <summary>
    ''' The constructor only keeps its arguments; nothing is read from the stream until Parse runs.
    ''' </summary>
    Public Sub New(stream As BinaryReader, streamStart As Int64, streamLength As Int64, lenghtLength As Integer, parent As DictionaryPersistence)
        Me._offset2 = streamStart
        Me._size = streamLength
        Me._count = lenghtLength
        Me._reader2 = stream
        Me._context = parent
    End Sub

    Public Overrides Sub Parse()
        ' The parent's kind is set before the content is examined, so it is set even for records
        ' that AnalyzeContent later marks invalid.
        Me._context.SetKind(Me.GetState())
        Me.AnalyzeContent()
    End Sub

    Private Sub AnalyzeContent()
        Dim xRec As New XmlRecordReader(_reader2, _offset2, _size, _count)

        If xRec.HasFailed() = True Then
            _isValid = False
            Return
        End If

        Dim xElem = xRec.GetRoot()
        If xElem IsNot Nothing Then

            Dim xAttr = xElem.Attributes().Where(Function(a) a.Name = StringResources2.GetString(-1982283410) Or a.Name = StringResources2.GetString(-1982327531) Or a.Name = StringResources2.GetString(-1982280036)).Select(Function(a) a)

            ' Attribute names are unique within one XML element, so a count of exactly 3 means
            ' each of the three looked-up names is present; if any one is missing, the record is
            ' marked invalid and nothing is stored.
            If xAttr.Count <> 3 Then
                _isValid = False
                Return
            End If
        End If

        ' ToDictionary returns Nothing only when no root was loaded, and in that case no bytes are
        ' stored.
        Dim d = xRec.ToDictionary()
        If d IsNot Nothing Then
            Dim b = DictionarySerializer.Serialize(d)
            Me._context.StoreBytes(b, _offset2)
        End If
    End Sub

    ''' <summary>
    ''' Groups(0) is the whole match, so its length becomes the version: a match on "abc" calls
    ''' SetVersion(3). The function returns True on every path.
    ''' </summary>
    Public Shared Function AdvancePosition(r As Match, a As ArtifactDescriptor) As Boolean
        a.SetVersion(r.Groups(0).Length)
        Return True
    End Function

End Class
