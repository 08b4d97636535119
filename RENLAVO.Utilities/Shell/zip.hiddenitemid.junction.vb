' Parses a junction hidden item. After the 8-byte header, version 0 yields a class id, read as a
' GUID and wrapped in GuidFolder. Any other version keeps the raw item bytes in Data. Any read
' error makes TryRead return False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemJunction
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _clsid As GuidFolder
    Public ReadOnly Property ClsId As GuidFolder
        Get
            Return Me._clsid
        End Get
    End Property

    Private _data As Byte()
    ''' <summary>
    ''' Newtonsoft leaves Data out of JSON while it is Nothing, which is the case after a version 0
    ''' parse.
    ''' </summary>
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Using br As New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
                br.Skip(8)
                Dim v = Me._version
                If v <> 0 Then
                    Me._data = Me._hiddenItemId.Data
                Else
                    Dim clsid As Guid = br.ReadGuid()
                    Me._clsid = New GuidFolder(clsid)
                End If
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
