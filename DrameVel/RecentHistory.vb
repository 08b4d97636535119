Imports RENLAVO.Utilities.Configuration
Imports System.Text.RegularExpressions

''' <summary>
''' Recent filename management.
''' </summary>
Friend NotInheritable Class RecentHistory

#Region "Fields"

    ''' <summary>
    ''' Updated only by GetDisplayCount.
    ''' </summary>
    Private m_TellezaFileCount As Integer
    Private m_TellezaConfig As XmlConfig
    ''' <summary>
    ''' Original paths, oldest first and newest last. m_CleanList holds their abbreviations at the
    ''' same indexes and is rebuilt on every save.
    ''' </summary>
    Private m_TellezaList As Generic.List(Of String)
    Private m_CleanList As Generic.List(Of String)

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Load filehistory into memory.
    ''' </summary>
    Public Sub New()

        m_TellezaConfig = New XmlConfig

        LoadFromConfig()

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Return filename from history list.
    ''' </summary>
    ''' <param name="position">Position in history, 0 = last, 6 = first.</param>
    ''' <returns>Filename from most recently used.</returns>
    Public Function GetDisplayValue(ByVal position As Integer) As String

        Dim tellezaPos As Integer

        ' Position 0 is the newest entry. Example: with 3 entries, position 0 maps to index 2.
        ' Position must be below GetDisplayCount().
        If position < 0 OrElse position > 6 Then
            Return String.Empty
        End If

        tellezaPos = m_CleanList.Count - (position + 1)

        Return m_CleanList(tellezaPos)

    End Function

    ''' <summary>
    ''' Returns number of items in history list.
    ''' </summary>
    Public Function GetDisplayCount() As Integer
        m_TellezaFileCount = m_CleanList.Count
        Return m_TellezaFileCount
    End Function

#End Region

#Region "methods public"

    ''' <summary>
    ''' Add a path to the history list.
    ''' </summary>
    ''' <param name="path">Path to be added.</param>
    Public Sub AddRecent(ByVal path As String)

        If Not String.IsNullOrEmpty(path) Then

            Dim tellezaPosition As Integer
            tellezaPosition = m_TellezaList.IndexOf(path)

            ' IndexOf compares case-sensitively, so paths that differ only in case are kept as
            ' separate entries.
            If tellezaPosition <> -1 Then
                'remove and add (to move to the end of the list)
                m_TellezaList.RemoveAt(tellezaPosition)
                m_TellezaList.Add(path)
            Else
                ' The list never exceeds 7 entries. Index 0 is the oldest, so it is the one
                ' dropped.
                If m_TellezaList.Count() = 7 Then
                    'Keep only 7 items in history
                    m_TellezaList.RemoveAt(0)

                End If
                m_TellezaList.Add(path)
            End If

            ' Saving also rebuilds m_CleanList, which keeps it aligned with m_TellezaList.
            SaveToConfig()

        End If

    End Sub

    ''' <summary>
    ''' Remove a path from the historyList.
    ''' </summary>
    ''' <param name="path">Path to be removed.</param>
    Public Sub RemoveRecent(ByVal path As String)

        If Not String.IsNullOrEmpty(path) Then

            ' Only the first match is removed. An absent path still triggers a save.
            m_TellezaList.Remove(path)
            SaveToConfig()

        End If

    End Sub

    ''' <summary>
    ''' Returns the originalPath of cleanPath
    ''' </summary>
    ''' <param name="cleanPath">Shortened path as displayed.</param>
    ''' <returns>Original path, or an empty string if not found.</returns>
    Public Function GetRecentValueFor(ByVal cleanPath As String) As String

        Dim originalPath As String

        If Text.RegularExpressions.Regex.IsMatch(cleanPath, CsConst.CleanPath) = True Then
            cleanPath = Text.RegularExpressions.Regex.Replace(cleanPath, CsConst.CleanPath, String.Empty)
        End If

        Dim position As Integer
        position = m_CleanList.IndexOf(cleanPath)

        ' Two long paths can abbreviate to the same text, and IndexOf then returns the older one.
        If position <> -1 Then
            originalPath = m_TellezaList.Item(position)    'Return original path
        Else
            originalPath = String.Empty
        End If

        Return originalPath

    End Function

    ''' <summary>
    ''' Returns the cleanPath of originalPath
    ''' </summary>
    ''' <param name="originalPath">Path</param>
    ''' <returns>Shortened path matching path</returns>
    Public Shared Function Abbreviate(ByVal originalPath As String) As String

        Dim cleanPath As String
        ' Paths under 75 chars are shown unchanged. Longer ones are shortened only where
        ' LastFileName matches.
        Const maxpathlength As Integer = 75
        If String.IsNullOrEmpty(originalPath) Then
            cleanPath = String.Empty
        ElseIf originalPath.Length < maxpathlength Then
            cleanPath = originalPath
        ElseIf Regex.IsMatch(originalPath, CsConst.LastFileName) Then
            cleanPath = Regex.Replace(originalPath, CsConst.LastFileName, CsConst.ReplFName)
        Else
            cleanPath = originalPath
        End If

        Return cleanPath

    End Function

#End Region

#Region "methods private"

    ''' <summary>
    ''' Read history from config file
    ''' </summary>
    Private Sub LoadFromConfig()

        Dim tellezaValue As String = String.Empty
        Dim tellezaCleanValue As String

        m_TellezaList = New Generic.List(Of String)(7)
        m_CleanList = New Generic.List(Of String)(7)

        ' Reads keys LastFn0 to LastFn6. Empty values are skipped, so gaps close up and later
        ' entries move down on the next save.
        For i = 0 To 6
            tellezaValue = m_TellezaConfig.GetString(CsConst.LastFn & i.ToString(), String.Empty)
            If Not String.IsNullOrEmpty(tellezaValue) Then
                m_TellezaList.Add(tellezaValue)
                tellezaCleanValue = RecentHistory.Abbreviate(tellezaValue)
                m_CleanList.Add(tellezaCleanValue)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Save history to config file.
    ''' </summary>
    Private Sub SaveToConfig()

        Dim tellezaValue As String

        m_CleanList.Clear()

        ' All seven keys are cleared first, so after a removal the keys beyond the new count keep
        ' no stale paths.
        For i = 0 To 6
            m_TellezaConfig.SetValue(CsConst.LastFn & i.ToString, String.Empty)
        Next

        For i = 0 To (m_TellezaList.Count - 1)

            tellezaValue = m_TellezaList.Item(i)

            m_TellezaConfig.SetValue(CsConst.LastFn & i.ToString, tellezaValue)
            m_CleanList.Add(RecentHistory.Abbreviate(tellezaValue))

        Next

    End Sub

#End Region

End Class
