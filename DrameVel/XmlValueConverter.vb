Imports System.Xml.Linq

''' <summary>
''' Reads the key and value elements of an XML property list dictionary: each key element is
''' followed by its value, a string, integer, real, date, data, true, false, array or dict element.
''' </summary>
Friend NotInheritable Class XmlValueConverter

    Public Shared Sub ReadXmlDictionary(target As Dictionary(Of String, Object), elements As IEnumerable(Of XElement))
        Dim key As String = Nothing
        For Each element As XElement In elements
            If element.Name.LocalName = "key" Then
                key = element.Value
            ElseIf key IsNot Nothing Then
                target(key) = ReadValue(element)
                key = Nothing
            End If
        Next
    End Sub

    Private Shared Function ReadValue(element As XElement) As Object
        Select Case element.Name.LocalName
            Case "integer"
                Dim number As Long
                Return If(Long.TryParse(element.Value, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, number), CObj(number), element.Value)
            Case "real"
                Dim real As Double
                Return If(Double.TryParse(element.Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, real), CObj(real), element.Value)
            Case "true"
                Return True
            Case "false"
                Return False
            Case "data"
                Try
                    Return Convert.FromBase64String(element.Value)
                Catch ex As FormatException
                    Return element.Value
                End Try
            Case "array"
                Dim items As New List(Of Object)
                For Each item As XElement In element.Elements()
                    items.Add(ReadValue(item))
                Next
                Return items
            Case "dict"
                Dim entries As New Dictionary(Of String, Object)
                ReadXmlDictionary(entries, element.Elements())
                Return entries
            Case Else
                Return element.Value
        End Select
    End Function

End Class
