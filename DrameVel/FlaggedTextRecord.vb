Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class FlaggedTextRecord
    Implements IBinaryReadable

    Private _flag As Boolean
    Private _failed As Boolean
    Private _text As String = String.Empty

    Public Sub New()
    End Sub

    Public Function GetFlag() As Boolean
        Return Me._flag
    End Function

    Public Function GetFailed() As Boolean
        Return Me._failed
    End Function

    Public Function GetText() As String
        Return Me._text
    End Function

    Public Overrides Function ToString() As String
        Return Me.GetText()
    End Function

    Public Sub ReadFrom(reader As BinaryReader) Implements IBinaryReadable.ReadFrom

        Try

            Dim nTextSize As Integer

            nTextSize = reader.ReadInt32()

            ' Runs before the zero-length exit, so the flag is set even when the text is empty.
            Me._flag = SignedFileHeader.TryConsumeTerminator(reader)

            If (nTextSize = 0) Then
                Exit Sub
            End If

            ' The size is in bytes: 8192 allows at most 4096 UTF-16 characters. An out-of-range
            ' size marks failure without reading the text bytes.
            If ((nTextSize < 0) OrElse (nTextSize > 8192)) Then
                Me._failed = True
                Exit Sub
            End If

            Dim buff() As Byte
            buff = reader.ReadBytes(nTextSize)

            Me._text = System.Text.Encoding.Unicode.GetString(buff)

        Catch e As System.Exception

            ' Any read error, such as the stream ending inside the length prefix, marks the record
            ' failed.
            Serilog.Log.Error(e, StringResources2.GetString(-1982290816))
            Me._failed = True

        End Try

    End Sub

End Class
