' Parses a parent folder hidden item. With version 0 it reads one 32-bit SourceId right after the
' header; otherwise it keeps the raw bytes in Data. A short or failed read returns False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemParentFolder
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _sourceId As UInt32
    Public ReadOnly Property SourceId As UInt32
        Get
            Return Me._sourceId
        End Get
    End Property

    Private _data As Byte()
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Using br As New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
                ' Item data begins with the 2-byte size, 2-byte version and 4-byte id read by
                ' HiddenItemId, so the payload starts at offset 8.
                br.Skip(8)
                Dim v = Me._version
                If v <> 0 Then
                    Me._data = Me._hiddenItemId.Data
                Else
                    Me._sourceId = br.ReadUInt32()
                End If
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
