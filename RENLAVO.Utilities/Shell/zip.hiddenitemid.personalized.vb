' Reads a personalized hidden item without any version check: the user name is a null-terminated
' Unicode string starting right after the 8-byte header. Any exception during the read makes
' TryRead return False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class HiddenItemPersonalized
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _userName As String
    Public ReadOnly Property UserName As String
        Get
            Return Me._userName
        End Get
    End Property

    Public Overrides Function TryRead() As Boolean
        Try
            Using br As New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
                br.Skip(8)
                Me._userName = br.ReadNullTerminatedUnicodeString()
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
End Namespace
