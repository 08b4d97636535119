' Parses a start pane data hidden item. For version 0 it reads a target path and an identity as
' null-terminated Unicode strings, separated by one skipped 16-bit value. Before each step it
' checks that at least 2 bytes remain. Other versions keep raw bytes in Data. A failed check or
' any exception gives False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemStartPaneData
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _targetPath As String
    Public ReadOnly Property TargetPath As String
        Get
            Return Me._targetPath
        End Get
    End Property

    Private _identity As String
    Public ReadOnly Property Identity As String
        Get
            Return Me._identity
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
                        ' Bytes 8 to 15 decide where the path starts: all zero moves to offset 16,
                        ' anything else moves back to offset 14. Example: eight zero bytes put the
                        ' reader at 16.
                        Dim posisotion As UInt16 = If(br.ReadBytes(8).ContainsOnlyNullBytes(), 16US, 14US)
                        br.BaseStream.Position = posisotion

                        ' A True result from DataFormat.Requires stops parsing with False, leaving
                        ' any properties already set in place.
                        If DataFormat.Requires(br.CanRead(2), "2 bytes for string length", NameOf(HiddenItemStartPaneData), NameOf(TryRead)) Then
                            Return False
                        End If

                        Me._targetPath = br.ReadNullTerminatedUnicodeString()

                        If DataFormat.Requires(br.CanRead(2), "2 bytes for string length", NameOf(HiddenItemStartPaneData), NameOf(TryRead)) Then
                            Return False
                        End If

                        ' This 16-bit value between the two strings is read and discarded.
                        br.ReadUInt16()

                        If DataFormat.Requires(br.CanRead(2), "2 bytes for string length", NameOf(HiddenItemStartPaneData), NameOf(TryRead)) Then
                            Return False
                        End If

                        Me._identity = br.ReadNullTerminatedUnicodeString()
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
