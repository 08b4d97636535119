' Decodes a version 0 hidden item made of fixed numeric fields followed by an optional nested
' list. After the 8-byte header, TryRead reads Folder and Flags as 16-bit values, then Row, ItemId
' and Rank as 32-bit values, and finally hands any trailing bytes to an ItemIDList in Parent.
' Other versions keep the raw bytes in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports System.ComponentModel
Imports Newtonsoft.Json


Namespace Shell
''' <summary>
''' DocFindData
''' </summary>
Partial Public Class HiddenItemDocFindData
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Public ReadOnly Property Folder As UShort

    Public ReadOnly Property Flags As UShort

    Public ReadOnly Property Row As UInteger

    Public ReadOnly Property ItemId As UInteger

    Public ReadOnly Property Rank As UInteger

    Public ReadOnly Property Parent As ItemIDList

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()

    Public Overrides Function TryRead() As Boolean
        Try

            Using br As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)

                br.Skip(8)

                If _version = &H0 Then

                    _Folder = br.ReadUInt16
                    _Flags = br.ReadUInt16

                    _Row = br.ReadUInt32
                    _ItemId = br.ReadUInt32
                    _Rank = br.ReadUInt32

                    ' The fixed fields end at offset 24, so a 40-byte payload leaves 16 bytes, all
                    ' handed to Parent. Two or fewer leftover bytes leave Parent as Nothing.
                    If br.BytesLeft > 2 Then
                        _Parent = New ItemIDList(CUShort(br.BytesLeft))
                        _Parent.ReadFrom(br)
                    End If

                    ItemIDListLoaded(_Parent)

                    br.BytesLeft()

                Else
                    _Data = _hiddenItemId.Data
                End If

            End Using


            Return True

        Catch
            Return False
        End Try
    End Function

    Private Sub ItemIDListLoaded(itemIds As ItemIDList)
    End Sub

End Class

End Namespace
