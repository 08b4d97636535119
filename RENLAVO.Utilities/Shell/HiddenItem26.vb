' Reads one of two hidden item layouts chosen by version: version 0 holds a serialized property
' store, version 1 holds file attributes and three timestamps. Both start after 8 skipped bytes;
' any other version keeps the raw bytes in Data. TryRead returns False instead of throwing when
' parsing fails.
Imports RENLAVO.Utilities.Extensions.ByteArrayExtension
Imports RENLAVO.Utilities.Extensions.BinaryReaderExtension

Namespace Shell
    Public Class HiddenItem26
        Inherits HiddenItem

        Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
            MyBase.New(shellId, Nothing, encoding)
        End Sub

        ''' <summary>
        ''' Nullable so the JSON omits attributes when they were not read, which is every version
        ''' except 1.
        ''' </summary>
        <Newtonsoft.Json.JsonProperty(NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property FileAttributes As System.IO.FileAttributes?
        Public Property CreatedTime As Date
        Public Property ModifiedTime As Date
        Public Property AccessedTime As Date
        <Newtonsoft.Json.JsonProperty(NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
        Public Property PropertyStore As RENLAVO.Utilities.Serialization.PropertyStore.SerializedPropertyStorage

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
                            ' The SerializedPropertyStorage constructor is handed the reader at
                            ' offset 8 together with the base class encoding.
                            Me.PropertyStore = New RENLAVO.Utilities.Serialization.PropertyStore.SerializedPropertyStorage(reader, Me._encoding)
                        Case = 1
                            ' Same layout as HiddenItem25 version 1: attributes at offset 8,
                            ' created at 12, modified at 20, accessed at 28.
                            Me.FileAttributes = CType(reader.ReadInt32(), System.IO.FileAttributes)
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
