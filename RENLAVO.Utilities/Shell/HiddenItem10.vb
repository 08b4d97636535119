' Keeps a hidden item's bytes unparsed: TryRead just takes the HiddenItemId's Data array and
' exposes it as Data.
Namespace Shell
    Public Class HiddenItem10
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        Private _data As Byte()
        ''' <summary>
        ''' Before a successful TryRead Data is Nothing, and this attribute then drops it from the
        ''' JSON.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                Me._data = _hiddenItemId.Data
                Return True
            Catch
                Return False
            End Try
        End Function

    End Class
End Namespace
