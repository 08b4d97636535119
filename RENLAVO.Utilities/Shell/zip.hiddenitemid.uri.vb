' Parses a URI hidden item. Version 0 reads a class id GUID straight after the header and a URL
' string at a fixed offset. Other versions keep raw bytes in Data. Any exception makes TryRead
' return False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemUri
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

    Private _url As String
    Public ReadOnly Property Url As String
        Get
            Return Me._url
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
                br.Skip(8)
                Select Case Me._version
                    Case 0
                        Dim clsid As Guid = br.ReadGuid()
                        Me._clsid = New GuidFolder(clsid)
                        ' The GUID occupies bytes 8 to 23. The bytes up to 60 are not read, and a
                        ' 32-bit size sits at offset 60.
                        br.BaseStream.Position = 60

                        Dim strSize = br.ReadInt32()
                        ' The size only gates the read: the URL itself is read from offset 64 up
                        ' to its null terminator, not by that byte count.
                        If Not br.CanRead(strSize) Then
                            Return False
                        End If

                        Me._url = br.ReadNullTerminatedUnicodeString()
                    Case Else
                        Me._data = Me._hiddenItemId.Data
                End Select
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
