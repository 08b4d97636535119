Imports System.IO
Imports RENLAVO.Sources
Imports RENLAVO.Utilities.DiscUtils

''' <summary>
''' Walks every job from the store and prepares each unfinished one. The first failure stops the
''' run. The failing job and its status, message and detail stay readable through the getters.
''' </summary>
Friend NotInheritable Class SourceValidator
    Private currItem As JobContext
    Private ReadOnly m_ext As SqliteStore
    Private m_msg As String = String.Empty
    Private ReadOnly m_items As List(Of JobContext)
    Private m_errType As ErrorKind2 = ErrorKind2.NoError
    Private m_additionalMessage As String = String.Empty

    Public Sub New(ByVal ext As SqliteStore)
        Me.m_ext = ext
        Me.m_items = ext.GetAll()
    End Sub
    Public Function GetCurrentSource() As JobContext
        Return Me.currItem
    End Function
    Public Function GetErrorMessage() As String
        Return Me.m_msg
    End Function
    Public Function GetStatus() As ErrorKind2
        Return Me.m_errType
    End Function
    Public Function GetErrorDetail() As String
        Return Me.m_additionalMessage
    End Function
    ''' <summary>
    ''' Jobs already Completed are skipped without touching folders or the store. Returns False at
    ''' the first job whose folder setup or source check fails, so later jobs go unchecked. Returns
    ''' True when none failed, including when the list is empty.
    ''' </summary>
    Public Function ValidateAll() As Boolean
        For Each curr In Me.m_items
            If curr.GetState() = JobStatus.Completed Then
                Continue For
            End If

            ' CreateFolders and DoVal read the job only from this field, so it must be set before
            ' either runs.
            Me.currItem = curr
            If (CreateFolders()) Then
                If (DoVal()) Then
                    Continue For
                End If
            End If

            Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Opens with FileShare.Read so a file another process holds open for reading can still be
    ''' tested. Any exception text goes into m_msg, and the caller sets status and detail.
    ''' </summary>
    Private Function CanReadFile(ByVal file As String) As Boolean
        Try
            Using stream As New IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Return stream.CanRead()
            End Using
        Catch e As Exception
            Me.m_msg = e.Message
            Return False
        End Try
    End Function

    Private Function DoVal() As Boolean
        ' The type is detected from the file name and stored on the job before the switch. The
        ' same value is written to the store once the checks pass.
        currItem.SetSourceType(SourceIdentifier.GetSourceType(currItem.GetSourceFileName()))
        Select Case currItem.GetSourceType()
            Case SourceType.Ewf, SourceType.Ex01
                Using reader As New EvfImageReader(currItem.GetSourceFileName())
                    If Not (reader.Validate()) Then
                        Me.m_errType = ErrorKind2.FileError
                        Me.m_msg = reader.GetErrorMessage()
                        ' Detail texts are resource format strings filled with the job's
                        ' GetDuration value.
                        Me.m_additionalMessage = String.Format(reader.GetErrorDetail(), currItem.GetDuration())

                        Return False
                    End If

                    ' The section scan runs only after Validate succeeds on the same reader. The
                    ' Using block disposes the reader on every return path.
                    If Not (reader.ScanSections()) Then
                        Me.m_errType = ErrorKind2.FileError
                        Me.m_msg = reader.GetErrorMessage()
                        Me.m_additionalMessage = String.Format(reader.GetErrorDetail(), currItem.GetDuration())

                        Return False
                    End If
                End Using
            Case SourceType.VmdkFile, SourceType.VmdkDirectory
                Using checker As New ImageFileChecker(currItem.GetSourceFileName())
                    If Not (checker.ValidateHeader()) Then
                        Me.m_errType = ErrorKind2.FileError
                        Me.m_msg = checker.ErrorMessage()
                        Me.m_additionalMessage = String.Format(checker.ErrorHint(), currItem.GetDuration())

                        Return False
                    End If

                    If Not (checker.ScanLinkChain()) Then
                        Me.m_errType = ErrorKind2.FileError
                        Me.m_msg = checker.ErrorMessage()
                        Me.m_additionalMessage = String.Format(checker.ErrorHint(), currItem.GetDuration())

                        Return False
                    End If
                End Using
            Case SourceType.PhysicalDisk
                Try
                    Using disk As New DiskStream(currItem.GetSourceFileName())
                        If (disk.Length = 0L) Then
                            Me.m_errType = ErrorKind2.FileError
                            Me.m_msg = String.Format(ResourceStrings4.GetResourceText18(), currItem.GetSourceFileName())
                            Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText19(), currItem.GetDuration())

                            Return False
                        End If
                    End Using
                Catch ex2 As Exception
                    Me.m_errType = ErrorKind2.FileError
                    Me.m_msg = ex2.Message
                    Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText01(), currItem.GetDuration())
                    Return False
                End Try
            ' Any other type is treated as a plain file. It must exist, be non-empty and open for
            ' reading, checked in that order so the message names the first unmet condition.
            Case Else
                If Not (File.Exists(currItem.GetSourceFileName())) Then
                    Me.m_errType = ErrorKind2.FileError
                    Me.m_msg = String.Format(ResourceStrings4.GetResourceText04(), currItem.GetSourceFileName())
                    Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText05(), currItem.GetDuration())

                    Return False
                End If

                Try
                    Dim fi As New System.IO.FileInfo(currItem.GetSourceFileName())

                    If (fi.Length = 0) Then
                        Me.m_errType = ErrorKind2.FileError
                        Me.m_msg = String.Format(ResourceStrings4.GetResourceText18(), currItem.GetSourceFileName())
                        Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText19(), currItem.GetDuration())

                        Return False
                    End If
                Catch ex1 As Exception
                    ' Should not happen 
                    Me.m_errType = ErrorKind2.FileError
                    Me.m_msg = ex1.Message
                    Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText15(), currItem.GetDuration())
                End Try

                If Not (Me.CanReadFile(currItem.GetSourceFileName())) Then
                    Me.m_errType = ErrorKind2.FileError
                    Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText15(), currItem.GetDuration())

                    Return False
                End If
        End Select

        Try
            ' Reached only after the type-specific checks. A SQLite failure is reported as the
            ' text for its error code rather than the exception message.
            m_ext.SetNumber(currItem.GetDuration(), CInt(currItem.GetSourceType()))
        Catch ex As SQLiteException
            Me.m_errType = ErrorKind2.EnumerateSearchAreaError
            Me.m_msg = SQLiteErrorMessages.ErrorCodeText(ex.ErrorCode)
            Me.m_additionalMessage = ResourceStrings4.GetResourceText06()
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Needs a root directory, and a null or empty one fails at once. The source root is created
    ''' only when missing.
    ''' </summary>
    Private Function CreateFolders() As Boolean
        If String.IsNullOrEmpty(currItem.GetRootDirectory()) Then
            Return False
        End If

        If Not IO.Directory.Exists(currItem.GetSourceRoot()) Then
            Try
                System.IO.Directory.CreateDirectory(currItem.GetSourceRoot())
            Catch ex As Exception
                Me.m_errType = ErrorKind2.CreateFolderError
                Me.m_msg = ex.Message
                Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText02(), currItem.GetDuration())
                Return False
            End Try
        End If

        ' write the area information
        Try
            ' The job name is written to the store before the working folder is created, so a
            ' store failure leaves no working folder behind.
            m_ext.SetText(currItem.GetDuration(), currItem.GetTimestampedJobName())
        Catch ex1 As Exception
            Me.m_msg = ex1.Message
            Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText03(), currItem.GetDuration())
            Return False
        End Try

        Dim tempFolder As String = currItem.GetWorkingDirectory()
        currItem.GetSettingsPath()

        Try
            ' CreateDirectory also succeeds when the folder already exists, so no Exists check is
            ' needed here.
            System.IO.Directory.CreateDirectory(tempFolder)
        Catch ex3 As Exception
            Me.m_errType = ErrorKind2.CreateFolderError
            ' Removes the last two characters, matching the CR LF that Environment.NewLine is on
            ' Windows.
            If ex3.Message.EndsWith(Environment.NewLine) Then
                Me.m_msg = ex3.Message.Substring(0, ex3.Message.Length - 2)
            Else
                Me.m_msg = ex3.Message
            End If
            Me.m_additionalMessage = String.Format(ResourceStrings4.GetResourceText03(), currItem.GetDuration())
            Return False
        End Try

        Return True
    End Function
End Class
