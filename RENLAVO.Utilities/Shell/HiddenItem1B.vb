' Reads an application name from a hidden item. For version 0, TryRead skips 8 bytes, discards the
' UInt16 at offsets 8 to 9 and reads a null-terminated Unicode string from offset 10 into
' ApplicationName; other versions keep the raw bytes in Data.
Imports RENLAVO.Utilities.Extensions.ByteArrayExtension
Imports RENLAVO.Utilities.Extensions.BinaryReaderExtension

Namespace Shell
    Public Class HiddenItem1B
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        Private _ApplicationName As String
        Public ReadOnly Property ApplicationName As String
            Get
                Return _ApplicationName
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
                    reader.Skip(8)
                    Select Case Me._version
                        Case = 0
                            ' Must stay before the string read: without it the string would start
                            ' two bytes early, at offset 8.
                            reader.ReadUInt16()

                            Me._ApplicationName = reader.ReadNullTerminatedUnicodeString
                        ' ApplicationName stays Nothing here; the Data array still includes the 8
                        ' skipped bytes.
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
