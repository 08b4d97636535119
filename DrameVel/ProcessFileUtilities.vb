''' <summary>
''' What the program tells about the files it is handed: a case file named on its command line, and
''' the browser files that a folder scan finds.
''' </summary>
Friend Module ProcessFileUtilities

    ''' <summary>
    ''' Opens in the main window the first command-line argument that names an existing file, as the
    ''' case file the program was started with. Without one, the window stays as it is.
    ''' </summary>
    Friend Sub ProcessQueueItem(form As MainForm)
        For Each argument As String In My.Application.CommandLineArgs
            If IO.File.Exists(argument) Then
                form.OpenProject(argument)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Where a file that a folder scan finds comes from: the file system.
    ''' </summary>
    Friend Function GetFileCategory(file As IO.FileInfo) As BrowserFileKind
        Return BrowserFileKind.FileSystem
    End Function

    ''' <summary>
    ''' The path as the program shows it, shortened as the recent list shortens its paths.
    ''' </summary>
    Friend Function GetDisplayFileName(path As String) As String
        Return RecentHistory.Abbreviate(path)
    End Function

End Module
