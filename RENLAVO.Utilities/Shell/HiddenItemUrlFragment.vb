' Decodes a hidden item that carries a URL fragment. When the base class's version is zero,
' TryRead parses a null-terminated Unicode fragment from the identifier bytes. Otherwise it keeps
' those bytes unparsed in Data. Any exception makes TryRead return False.
Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class HiddenItemUrlFragment
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub
    Private _Fragment As String
    Public ReadOnly Property Fragment As String
        Get
            Return Me._Fragment
        End Get
    End Property
    Private _Data As Byte()
    ''' <summary>
    ''' Data stays Nothing for version zero, and this attribute then leaves it out of JSON output.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty(NullValueHandling:=Newtonsoft.Json.NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._Data
        End Get
    End Property
    Public Overrides Function TryRead() As Boolean
        Try
            Using reader As New IO.BinaryReader(Me._hiddenItemId.Data.ToMemoryStream)
                ' The first eight bytes come before the version-dependent fields and are skipped.
                reader.Skip(8)
                Dim version As UInt16 = Me._version
                If version = 0 Then
                    ' This 16-bit value is read only to move past it and is discarded.
                    reader.ReadUInt16()
                    Me._Fragment = reader.ReadNullTerminatedUnicodeString()
                Else
                    Me._Data = Me._hiddenItemId.Data
                End If
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
