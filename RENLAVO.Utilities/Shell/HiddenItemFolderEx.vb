' Decodes a hidden folder item using the same offset-based layout as HiddenItemEmpty's version 3
' reader: two dates, then two UInt16 offsets locating a UTF-16 LongName and an ANSI Resource.
' There is no branch per version; the layout applies to every item of at least 20 bytes. From
' version 7 up, the bytes after the offsets are also reread as an MftReference.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
''' <summary>
''' FolderEx Data
''' </summary>
Partial Public Class HiddenItemFolderEx
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Public Property DateCreated As DateTime

    Public Property DateAccessed As DateTime

    Public Property Resource As String

    Public Property LongName As String

    Public Property MftReference As MftReference

    Public Overrides Function TryRead() As Boolean

        Try

            ' Below 20 bytes the 8-byte header, both dates and both offsets cannot fit, so the
            ' item is rejected before any read.
            If _hiddenItemId.Size < &H14 Then
                Return False
            End If

            LoadVersion()

            Using br As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)

                br.Skip(8)

                DateCreated = DateConverter.FromWinDos(br.ReadUInt32)
                DateAccessed = DateConverter.FromWinDos(br.ReadUInt32)

                Dim secondPart As UInteger = br.ReadUInt16
                Dim nameOffsetKO As UInteger = br.ReadUInt16

                ' Offset 20, just past the two name offsets, is remembered because the
                ' MftReference is read from there after the name reads have moved the stream.
                Dim saveOffset As Long = br.BaseStream.Position
                Dim offsetOK As Boolean = secondPart < br.BaseStream.Length AndAlso nameOffsetKO < br.BaseStream.Length

                If secondPart > 0 AndAlso secondPart < br.BaseStream.Length Then
                    br.BaseStream.Position = secondPart
                    LongName = br.ReadNullTerminatedUnicodeString
                End If

                If nameOffsetKO > 0 AndAlso nameOffsetKO < br.BaseStream.Length Then
                    br.BaseStream.Position = nameOffsetKO
                    Resource = br.ReadNullTerminatedAnsiString(_encoding)
                End If

                ' If both offsets are inside the stream and more than 2 bytes remain, a UTF-16
                ' string at the current position overwrites the ANSI Resource.
                If offsetOK AndAlso br.BytesLeft > 2 Then
                    Resource = br.ReadNullTerminatedUnicodeString
                End If

                If Version >= &H7 Then
                    br.BaseStream.Position = saveOffset
                    Dim reference As New MftReference

                    ' MftReference stays Nothing when its read fails, and the item still counts as
                    ' read.
                    If reference.TryRead(br) Then
                        Me.MftReference = reference
                    End If

                End If

                Return True
            End Using

        Catch
            Return False
        End Try
    End Function

    Private Sub LoadVersion()
        Dim versionText As String = GetVersion(_hiddenItemId.Version)
    End Sub


    ''' <summary>
    ''' Maps a version number to a descriptive label, and unlisted values produce a label carrying
    ''' the number.
    ''' </summary>
    Private Function GetVersion(value As UInt16) As String
        Select Case value
            Case &H3
                Return "Windows 7 - 3790 - Windows XP"
            Case &H7
                Return "Windows 8 - Windows XP"
            Case &H8
                Return "Windows 10 - v4 Windows 7, 8, 10: confirmé sur TP avec addresse MAC local"
            Case &H9
                Return "Windows 10 - v5 Windows 8.1, 10: confirmé sur TP sans addresse MAC local"
            Case Else
                Return String.Format("Version Inconnue: {0}", value)
        End Select
    End Function

End Class

End Namespace
