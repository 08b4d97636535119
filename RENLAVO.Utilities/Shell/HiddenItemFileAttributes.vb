' Decodes a hidden shell item that stores file attribute flags. Items under 12 bytes are rejected,
' version 0 reads a UInt16 at offset 8 as FileAttributes, and other versions keep the raw bytes in
' Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports System.ComponentModel
Imports Newtonsoft.Json

Namespace Shell
''' <summary>
''' File attributes
''' </summary>
Partial Public Class HiddenItemFileAttributes
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Public ReadOnly Property FileAttributes As FileAttributes

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()

    Public Overrides Function TryRead() As Boolean

        Try

            ' On a too-small item False is returned without filling Data.
            If DataFormat.Requires(_hiddenItemId.Size >= &HC, String.Format("{0}: Taille actuelle {1}, minimale {2}",
                        Name, _hiddenItemId.Size, CUShort(&HC)), [GetType].ToString, "Taille insuffisante") Then
                Return False
            End If

            Using br As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)

                br.Skip(8)

                If _version = &H0 Then
                    ' Only 16 bits are read, so 0x0010 gives Directory, and attribute bits above
                    ' bit 15 are always clear.
                    _FileAttributes = CType(br.ReadUInt16, FileAttributes)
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
