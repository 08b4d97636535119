' Walks a directory tree and turns each file into a queued JobContext. Only jobs for which
' BrowserHistoryClassifier.ClassifyFile returns result entries are kept. ScanDirectory fills the
' list that GetEntries returns, and repeated scans append to the same list.
Imports System.IO

Friend NotInheritable Class FileCollector

    Private ReadOnly _files As New List(Of JobContext)

    ''' <summary>
    ''' Returns the internal list itself, so changes made by the caller are visible to later
    ''' GetEntries calls.
    ''' </summary>
    Public Function GetEntries() As List(Of JobContext)
        Return _files
    End Function

    ''' <summary>
    ''' Finds file infos in the given directory
    ''' </summary>
    ''' <param name="directory">Directory to search (searches in that folder and all subdirectories)</param>
    Public Sub ScanDirectory(directory As String)
        Dim foundFiles As List(Of FileInfo)

        Try
            ' Find files to get infos
            foundFiles = FindFilesOnDirectory(New DirectoryInfo(directory))

            ' Collect infos for every file
            For Each iFile As FileInfo In foundFiles
                Dim aJob As JobContext

                ' Log and temp paths are taken from StampFormatter when each job is created, so
                ' they are computed separately per file.
                aJob = New JobContext()
                aJob.SetSourceFileName(iFile.FullName)
                aJob.SetSourceRoot(StringResources2.GetString(-1982296221))
                aJob.SetLogPath(StampFormatter.FormatDateStamp(True))
                aJob.SetTempPath(StampFormatter.FormatTimeStamp(True))
                aJob.SetHostName(ProcessFileUtilities.GetDisplayFileName(iFile.FullName))
                aJob.SetState(JobStatus.Queued)
                aJob.SetResultEntries(BrowserHistoryClassifier.ClassifyFile(iFile))

                ' A Nothing result means the classifier produced no entries. The file is dropped
                ' and never reaches GetEntries.
                If aJob.GetResultEntries() Is Nothing Then
                    IsValidMetadataFile(iFile)
                    Continue For
                End If

                _files.Add(aJob)
            Next

        Catch : Throw
        End Try
    End Sub

    ''' <summary>
    ''' Finds files on specified directory and subdirectories
    ''' </summary>
    Private Function FindFilesOnDirectory(rootDir As DirectoryInfo) As List(Of FileInfo)
        ' Enumerates recursively with a search pattern from StringResources2. An exception during
        ' enumeration, such as UnauthorizedAccessException on an unreadable subfolder, happens
        ' before ScanDirectory's loop starts, so that scan adds no jobs.
        Dim files As New List(Of FileInfo)

        files.AddRange(rootDir.EnumerateFiles(StringResources2.GetString(-1982296941), SearchOption.AllDirectories))

        Return files
    End Function

    ''' <summary>
    ''' Compares the lowercased extension, which FileInfo.Extension returns with its leading dot,
    ''' against two resource strings. Returns True if either matches.
    ''' </summary>
    Private Function IsValidMetadataFile(file As FileInfo) As Boolean
        If file.Extension.ToLowerInvariant() = StringResources2.GetString(-1982296947) Then
            Return True

        ElseIf file.Extension.ToLowerInvariant() = StringResources2.GetString(-1982312712) Then
            Return True

        Else
            Return False
        End If
    End Function

End Class
