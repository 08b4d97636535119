Namespace Serialization
    ''' <summary>
    ''' Turns a record's column dictionary into the bytes that are stored for it: UTF-8 JSON,
    ''' one member per key, byte arrays as Base64 and dates in ISO 8601.
    ''' </summary>
    Public NotInheritable Class DictionarySerializer

        Public Shared Function Serialize(values As IDictionary) As Byte()
            Return Text.Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(values))
        End Function
    End Class
End Namespace
