' Parses a hidden item that carries two GUIDs, exposed as ShellFolder and View. TryRead skips the
' first 8 bytes of the HiddenItemId's data and, only for version 0, reads one GUID at offset 8 and
' another at offset 24; any other version keeps the whole byte array in Data instead. Failures
' never escape TryRead but give False.
Imports RENLAVO.Utilities.Extensions.ByteArrayExtension
Imports RENLAVO.Utilities.Extensions.BinaryReaderExtension

Namespace Shell
    Public Class HiddenItem19
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        Private _shellFolder As GuidFolder
        Public ReadOnly Property ShellFolder As GuidFolder
            Get
                Return _shellFolder
            End Get
        End Property

        Private _view As GuidFolder
        Public ReadOnly Property View As GuidFolder
            Get
                Return _view
            End Get
        End Property

        Private _data As Byte()
        <Newtonsoft.Json.JsonProperty(NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public ReadOnly Property Data As Byte()
            Get
                Return _data
            End Get
        End Property

        Public Overrides Function TryRead() As Boolean
            Try
                Using reader As New System.IO.BinaryReader(_hiddenItemId.Data.ToMemoryStream)
                    ' The 8 skipped bytes equal HeaderSize in the base class; the GUIDs start
                    ' right after them.
                    reader.Skip(8)
                    Select Case Me._version
                        Case = 0
                            ' Each 16-byte check guards one GUID read; if the second check fails,
                            ' TryRead returns False yet ShellFolder stays set from the first read.
                            If reader.CanRead(16) Then
                                Dim shellFolderGuid = reader.ReadGuid
                                Me._shellFolder = New GuidFolder(shellFolderGuid)
                            Else
                                Return False
                            End If

                            If reader.CanRead(16) Then
                                Dim viewGuid = reader.ReadGuid()
                                Me._view = New GuidFolder(viewGuid)
                            Else
                                Return False
                            End If
                        ' Unknown versions leave ShellFolder and View as Nothing.
                        Case Else
                            Me._data = _hiddenItemId.Data
                    End Select
                End Using

                Return True
            Catch
                Return False
            End Try
        End Function

    End Class
End Namespace
