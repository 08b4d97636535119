' Parses an XML property-list payload at the root tag offset and stores the resulting dictionary,
' serialized, in the session context at that same offset. Parse sets the context kind, and
' Initialize then does all the work. It rejects a failed parse, then requires exactly two child
' elements of a given name whose text is either a specific resource value or empty. Finally it
' converts the payload to a dictionary.
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities

Friend NotInheritable Class XmlPayloadReader
    Inherits RecordReader

    Public Sub New(ByVal fileStream As IO.BinaryReader, ByVal rootTagOffset As Long, ByVal rootTagLen As Long, ByVal rootTagCount As Integer, ByVal carvedUserSession As DictionaryPersistence)

        Me._offset2 = rootTagOffset
        Me._size = rootTagLen
        Me._count = rootTagCount
        _reader2 = fileStream
        Me._context = carvedUserSession
    End Sub

    Public Overrides Sub Parse()

        Me._context.SetKind(GetState())
        Initialize()

    End Sub

    Private Sub Initialize()

        Dim plistXmlParser As New XmlPayloadReader3(_reader2, _offset2, _size, _count)

        'If there is an error in XML parsing, exit this method
        If plistXmlParser.HasParseFailed() Then
            Me._isValid = False
            Return
        End If

        If Not plistXmlParser.GetXmlRoot() Is Nothing Then
            Dim xel_AllDictElements As IEnumerable(Of XElement) = plistXmlParser.GetXmlRoot().Elements(XName.Get(StringResources2.GetString(-1982279823), String.Empty))
            Dim i_DictCount As Integer = (From xel In xel_AllDictElements Where xel.Value = StringResources2.GetString(-1982257612) _
                                                                          Or xel.Value = String.Empty Select xel).Count
            ' Any count other than two, such as one or three matching elements, marks the payload
            ' invalid. A null root skips this check entirely.
            If i_DictCount <> 2 Then
                'invalid number of dictionaries => exit function
                Me._isValid = False
                Return
            End If
        End If

        Dim dict_Payload As Dictionary(Of String, Object) = plistXmlParser.ToDictionary()
        ' A null dictionary stores nothing but leaves the reader valid.
        If Not dict_Payload Is Nothing Then
            'If the dictionary is valid, serialize it and store it
            Dim byt_SerializedPayload() As Byte = Serialization.DictionarySerializer.Serialize(dict_Payload)
            Me._context.StoreBytes(byt_SerializedPayload, _offset2)
        End If

    End Sub

    ''' <summary>
    ''' Sets the descriptor's version to the length of the whole match (group 0) and always returns
    ''' True.
    ''' </summary>
    Public Shared Function AdvanceByMatch(ByVal m As Match, ByVal o_Descriptor As ArtifactDescriptor) As Boolean

        o_Descriptor.SetVersion(m.Groups(0).Length)
        Return True

    End Function

End Class
