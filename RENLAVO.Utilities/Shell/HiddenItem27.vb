' Decodes a hidden shell item whose payload, after the 8-byte header that TryRead skips, is a
' serialized property store. Only version 0 is parsed into PropertyStore, and any other version
' keeps the raw bytes in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization.PropertyStore
Imports System.ComponentModel
Imports Newtonsoft.Json

Namespace Shell
Partial Public Class HiddenItem27
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Public Property PropertyStore As SerializedPropertyStorage

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()

    ''' <summary>
    ''' Any exception while parsing, such as a truncated property store, makes this return False
    ''' instead of propagating.
    ''' </summary>
    Public Overrides Function TryRead() As Boolean

        Try

            Using br As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)

                br.Skip(8)

                If _version = &H0 Then
                    PropertyStore = New SerializedPropertyStorage(br, _encoding)
                Else
                    _Data = _hiddenItemId.Data
                End If

            End Using

            Return True

        Catch
            Return False
        End Try
    End Function

End Class

End Namespace
