' Parses one region of a binary stream as an XML payload and stores it in the shared context as
' serialized key-value bytes keyed by the region's start offset. Parse records the kind first;
' extraction then either marks the record invalid or stores the bytes.
Imports System.IO

Friend NotInheritable Class CacheRecordReader
    Inherits RecordReader

    Public Sub New(ByVal reader As BinaryReader, ByVal start As Long, ByVal size As Long, ByVal location As Integer, ByVal evidenceItem As DictionaryPersistence)
        MyBase._offset2 = start
        MyBase._size = size
        MyBase._count = location
        MyBase._reader2 = reader
        MyBase._context = evidenceItem
    End Sub

    Public Overrides Sub Parse()
        ' The kind is set before extraction, so it is recorded even when the record is later
        ' marked invalid.
        MyBase._context.SetKind(GetState())

        ExtractRmVer13()
    End Sub


    Private Sub ExtractRmVer13()
        Dim hased = New XmlPayloadReader3(MyBase._reader2, MyBase._offset2, MyBase._size, MyBase._count)
        If hased.HasParseFailed() Then
            MyBase._isValid = False
            Exit Sub
        End If

        If Not hased.GetXmlRoot() Is Nothing Then
            'Old Format Skydrive Logging has only 3 Entries ...
            Dim qLogged = From entr In hased.GetXmlRoot().Elements(XName.Get(StringResources2.GetString(-1982279823), System.String.Empty)) Where entr.Value = StringResources2.GetString(-1982252956) Or entr.Value = StringResources2.GetString(-1982329774) Or entr.Value = StringResources2.GetString(-1982329777) Select entr
            Dim qcLogged As Integer = qLogged.Count
            ' Exactly three matching entries are accepted, so two or four mark the record invalid;
            ' a payload with no XML root skips this check.
            If qcLogged <> 3 Then
                MyBase._isValid = False
                Exit Sub
            End If
        End If

        Dim keyValuePairs As Dictionary(Of String, Object) = hased.ToDictionary()
        ' A Nothing dictionary stores nothing but leaves the record valid.
        If keyValuePairs IsNot Nothing Then
            Dim hashMapData As Byte() = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(keyValuePairs)
            MyBase._context.StoreBytes(hashMapData, MyBase._offset2)
        End If
    End Sub

    Public Shared Function AdvanceByMatch(ByVal mStr As System.Text.RegularExpressions.Match, ByVal hased As ArtifactDescriptor) As Boolean
        ' Sets the version to the length of the whole match, group 0, and always returns True.
        hased.SetVersion(mStr.Groups(0).Length)

        Return True
    End Function

End Class
