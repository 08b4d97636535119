' Wraps one shell item identifier's payload, without its 2-byte length prefix. Length adds those
' two bytes back, so a 20-byte payload reports 22. Type is the payload's first byte.
Imports Newtonsoft.Json

Namespace Shell
<Diagnostics.DebuggerDisplay("Type = {Type}, Length: {Length}")>
Public Class ItemID
    Public Sub New(data As Byte())
        Me.Data = data
    End Sub
    <JsonConverter(GetType(HexStringJsonConverter))>
    Public ReadOnly Property Type As ItemIDType
        Get
            ' Throws if Data is Nothing or empty.
            Return DirectCast(Me.Data(0), ItemIDType)
        End Get
    End Property
    Public ReadOnly Property Length As UInt16
        Get
            If Me.Data Is Nothing Then
                Return 0
            End If
            Return CUShort(Me.Data.Length + 2)
        End Get
    End Property
    Public Property Data As Byte()
End Class
End Namespace
