' Static helpers that hand a path to Process.Start, either directly or as an argument to a program
' named by a resource string. StartProcess and RevealInExplorer report failures only as Serilog
' warnings. OpenFile and OpenDirectory show the exception message in a DevExpress message box, and
' none of them rethrows.
Imports Serilog

Friend NotInheritable Class ExplorerLauncher

    Friend Shared Sub StartProcess(ByVal path As String)
        ' Null or empty paths are ignored without logging.
        If Not String.IsNullOrEmpty(path) Then

            Try

                Process.Start(path)

            Catch ex As Exception

                Log.Warning(ex, StringResources2.GetString(-1982258256), path)

            End Try

        End If
    End Sub


    Friend Shared Sub OpenFile(ByVal path As String)
        ' The extension is lowercased before the comparison, so a file whose extension matches the
        ' excluded value in any letter case is never opened.
        If Not String.IsNullOrEmpty(path) AndAlso
            IO.Path.GetExtension(path).ToLowerInvariant <> StringResources2.GetString(-1982258224) Then

            Try

                ' A missing file is skipped silently; only exceptions from the launch reach the
                ' message box.
                If IO.File.Exists(path) Then
                    Process.Start(StringResources2.GetString(-1982258227), path)
                End If

            Catch ex As Exception

                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message,
                                                           ResourceStrings11.GetStringResource33,
                                                           MessageBoxButtons.OK,
                                                           MessageBoxIcon.Error)

            End Try

        End If
    End Sub


    Friend Shared Sub OpenDirectory(ByVal path As String)

        Try

            ' Directory.Exists returns False for null or empty input, so no separate check is
            ' needed.
            If IO.Directory.Exists(path) Then
                Process.Start(path)
            End If

        Catch ex As Exception

            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message,
                                                       ResourceStrings11.GetStringResource34,
                                                       MessageBoxButtons.OK,
                                                       MessageBoxIcon.Error)

        End Try

    End Sub

    Friend Shared Sub RevealInExplorer(ByVal path As String)

        Try

            ' Uses the same program string as OpenFile, but inserts the path into a formatted
            ' argument and does not check that it exists.
            Process.Start(StringResources2.GetString(-1982258227), String.Format(StringResources2.GetString(-1982258178), path))

        Catch ex As Exception

            Log.Warning(ex, StringResources2.GetString(-1982258206), path)

        End Try

    End Sub

    Friend Shared Sub OpenAppFolder()

        ' Goes through OpenDirectory, so a failure shows a message box rather than a log entry.
        OpenDirectory(IO.Path.GetDirectoryName(Application.ExecutablePath))

    End Sub

End Class
