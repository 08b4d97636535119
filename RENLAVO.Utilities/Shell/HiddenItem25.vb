' Reads file attributes and timestamps from a hidden item. TryRead skips 8 bytes, reads a 32-bit
' attribute value at offset 8, then Int64 values passed to DateConverter.FromFiletime: created and
' modified for version 0, plus accessed for version 1. Other versions keep the raw bytes in Data.
Imports RENLAVO.Utilities.Extensions.ByteArrayExtension
Imports RENLAVO.Utilities.Extensions.BinaryReaderExtension

Namespace Shell
    Public Class HiddenItem25
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        Public Property FileAttributes As System.IO.FileAttributes
        Public Property CreatedTime As Date
        Public Property ModifiedTime As Date
        Public Property AccessedTime As Date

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
                    reader.Skip(8)
                    ' Read before the version check, so FileAttributes is set for every version,
                    ' and it stays set if a later read throws and TryRead returns False.
                    Me.FileAttributes = CType(reader.ReadInt32(), System.IO.FileAttributes)

                    Select Case Me._version
                        Case = 0
                            Me.CreatedTime = DateConverter.FromFiletime(reader.ReadInt64)
                            Me.ModifiedTime = DateConverter.FromFiletime(reader.ReadInt64)
                        ' Version 1 puts created at offset 12, modified at 20 and accessed at 28,
                        ' needing 36 bytes; version 0 stops at 28 and leaves AccessedTime at its
                        ' default.
                        Case = 1
                            Me.CreatedTime = DateConverter.FromFiletime(reader.ReadInt64)
                            Me.ModifiedTime = DateConverter.FromFiletime(reader.ReadInt64)
                            Me.AccessedTime = DateConverter.FromFiletime(reader.ReadInt64)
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
