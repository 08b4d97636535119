' Opens a file at a byte offset in an external hex editor: it writes a two-line script to a
' temporary file and starts the editor with that script's path as its argument. The constructor
' locates the executable once. Each LoadFile call records the target, writes a new script and
' starts a new process without waiting for it.
Imports System.IO

Public Class WinHexScript

    Private filePath As String = String.Empty
    Private offset As Long
    Private scriptPath As String = String.Empty
    Private ReadOnly binaryFullPath As String = String.Empty

    Public Sub New()
        binaryFullPath = GetBinaryFullPath()
    End Sub

    Public Sub LoadFile(ByVal filePath As String, ByVal offset As Long)
        Me.filePath = filePath
        Me.offset = offset
        RunScript(Me.filePath, Me.offset)
    End Sub

    ''' <summary>
    ''' Checks the 32-bit Program Files folder before the native one and returns an empty string if
    ''' neither holds the executable, in which case Process.Start throws for the missing file name.
    ''' </summary>
    Private Function GetBinaryFullPath() As String
        Dim binaryFileName As String = "Winhex.exe"
        Dim binaryFolder As String = "X-Ways Software\WinHex"
        Dim x8FolderPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        Dim folderPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Dim binaryPath As String = Path.Combine(x8FolderPath, binaryFolder, binaryFileName)
        If File.Exists(binaryPath) Then
            Return binaryPath
        End If
        binaryPath = Path.Combine(folderPath, binaryFolder, binaryFileName)
        If File.Exists(binaryPath) Then
            Return binaryPath
        End If
        Return String.Empty
    End Function

    Private Sub RunScript(ByVal filePath As String, ByVal offset As Long)

        Try
            ' GetTempFileName itself creates an empty file, and appending the extension gives a
            ' different path, which the writer then creates.
            scriptPath = Path.GetTempFileName & ".whs"
            Using writer As New StreamWriter(scriptPath, True)
                writer.WriteLine("OpenFileNP(""" & filePath & """)")
                writer.WriteLine("Jump(" & offset & ")")
            End Using
            Dim info As New ProcessStartInfo With {.WindowStyle = ProcessWindowStyle.Normal,
                                                   .FileName = binaryFullPath,
                                                   .Arguments = scriptPath}
            ' Errors from writing the script or starting the process reach the caller unchanged
            ' through the rethrow.
            Process.Start(info)
        Catch
            Throw
        End Try

    End Sub

End Class
