' Holds a navigate marker hidden item without parsing it: TryRead copies the whole item, header
' included, into Data and succeeds unless that copy throws.
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemNavigateMarker
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _data As Byte()
    ''' <summary>
    ''' Left out of JSON while Nothing.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Me._data = Me._hiddenItemId.Data
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
