''' <summary>
''' Writes a number or enum value as a hexadecimal string such as "0xBEEF0004". Write only.
''' </summary>
Public Class HexStringJsonConverter
    Inherits Newtonsoft.Json.JsonConverter

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function CanConvert(objectType As Type) As Boolean
        Return True
    End Function

    Public Overrides Sub WriteJson(writer As Newtonsoft.Json.JsonWriter, value As Object, serializer As Newtonsoft.Json.JsonSerializer)
        writer.WriteValue(String.Format("0x{0:X}", value))
    End Sub

    Public Overrides Function ReadJson(reader As Newtonsoft.Json.JsonReader, objectType As Type, existingValue As Object, serializer As Newtonsoft.Json.JsonSerializer) As Object
        Throw New NotSupportedException()
    End Function
End Class
