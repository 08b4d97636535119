' Displays one job's details in labels arranged by a DevExpress layout control, in three
' arrangements: collapsed (all items hidden and text cleared), queued (logo, title, two captions
' and the two wide values), and expanded (every item shown). ApplyStatus picks an arrangement from
' the job's state and then fills the labels through the individual setters, which callers can also
' use directly. Each arrangement ends by reapplying the skin's label color, and the constructor
' hooks style changes so that color is refreshed. Clicking the wide top value or double-clicking
' the logo copies label text to the clipboard, and any failure is logged through Serilog.
Imports System.Text
Imports RENLAVO.Utilities.Extensions
Imports Serilog

Friend NotInheritable Class SummaryPanel
    ''' <summary>
    ''' Records only the last value passed to SetExpanded. ApplyStatus and ResetAmounts switch the
    ''' layout without touching it, so IsExpanded can disagree with what is on screen.
    ''' </summary>
    Private m_expanded As Boolean = False
    Private m_totalFiles As Long
    ''' <summary>
    ''' Suffix that SetRightLowerAmount appends directly after the formatted number, with no
    ''' separator.
    ''' </summary>
    Private m_appName As String = ResourceStrings5.GetString21()
    ''' <summary>
    ''' Backing fields keep the numbers so GetMiddleAmount can return them after the label text has
    ''' changed. m_lowerAmount is written but has no getter.
    ''' </summary>
    Private m_middleAmount As Long
    Private m_lowerAmount As Long

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        AddHandler LookAndFeel.StyleChanged, AddressOf Me.OnStyleChanged
        ' Stops users from rearranging or hiding the layout items at runtime, so only the
        ' SetSection methods decide what is visible.
        LayoutControl.AllowCustomization = False
    End Sub

    ''' <summary>
    ''' RightLowerValueLabel is shared by this pair, SetRightLowerAmount and GetRightLowerValue, so
    ''' whichever setter runs last decides the text.
    ''' </summary>
    Public Function GetRightLowerText() As String
        Return RightLowerValueLabel.Text
    End Function

    Public Sub SetRightLowerText(value As String)
        RightLowerValueLabel.Text = value
    End Sub

    Public Function IsExpanded() As Boolean
        Return m_expanded
    End Function

    ''' <summary>
    ''' Collapsing also clears every label through SetSectionCollapsed. Expanding shows the items
    ''' again but leaves their text empty until a setter fills it.
    ''' </summary>
    Public Sub SetExpanded(value As Boolean)
        m_expanded = value
        If m_expanded Then
            SetSectionExpanded()
        Else
            SetSectionCollapsed()
        End If
    End Sub

    Public Sub SetWideText(value As String)
        WideValueLabel.Text = value
    End Sub

    Public Function GetTotalCount() As Long
        Return m_totalFiles
    End Function

    ''' <summary>
    ''' "N0" groups digits with no decimals using the current culture, so 1234567 shows as
    ''' "1,234,567" under en-US.
    ''' </summary>
    Public Sub SetTotalCount(value As Long)
        m_totalFiles = value
        CenterValueLabel.Text = m_totalFiles.ToString("N0")
    End Sub

    ''' <summary>
    ''' Unlike the count setters, nothing keeps this number, so it can only be read back as
    ''' formatted text.
    ''' </summary>
    Public Sub SetThirdValue(value As Long)
        Me.ThirdValueLabel.Text = value.ToString("N0")
    End Sub

    Public Function GetMiddleAmount() As Long
        Return m_middleAmount
    End Function

    Public Sub SetMiddleAmount(value As Long)
        m_middleAmount = value
        Me.MiddleValueLabel.Text = m_middleAmount.ToString("N0")
    End Sub

    Public Function GetWideTopText() As String
        Return Me.WideTopValueLabel.Text
    End Function

    Public Sub SetWideTopText(value As String)
        Me.WideTopValueLabel.Text = value
    End Sub

    ''' <summary>
    ''' Formatting comes from the ToFormattedString extension in RENLAVO.Utilities.Extensions, not
    ''' from a .NET format string.
    ''' </summary>
    Public Sub SetRightTopValue(value As Long)
        Me.RightTopValueLabel.Text = value.ToFormattedString()
    End Sub

    Public Sub SetRightLowerAmount(value As Long)
        ' Writes to the same label as SetRightLowerText, replacing any message placed there.
        Me.RightLowerValueLabel.Text = value.ToFormattedString() & m_appName
    End Sub

    Public Function GetRightLowerValue() As String
        Return Me.RightLowerValueLabel.Text
    End Function

    Public Sub SetRightValueDuration(value As TimeSpan)
        Me.RightValueLabel.Text = value.ToFormattedCompactString()
    End Sub

    Public Sub SetLowerAmount(value As Long)
        m_lowerAmount = value
        Me.LowerValueLabel.Text = m_lowerAmount.ToString("N0")
    End Sub

    ''' <summary>
    ''' Clears text only. m_totalFiles, m_middleAmount and m_lowerAmount keep their values, so
    ''' GetTotalCount and GetMiddleAmount still return the previous numbers afterwards.
    ''' </summary>
    Public Sub ClearValues()
        WideTopValueLabel.Text = String.Empty
        WideValueLabel.Text = String.Empty
        ThirdValueLabel.Text = String.Empty
        CenterValueLabel.Text = String.Empty
        LowerValueLabel.Text = String.Empty
        MiddleValueLabel.Text = String.Empty
        RightTopValueLabel.Text = String.Empty
        RightValueLabel.Text = String.Empty
        RightLowerValueLabel.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Completed and Failed show all items with values read from the job. Queued clears everything
    ''' and fills only the two wide texts. Any other state shows all items with counts zeroed. No
    ''' branch updates m_expanded.
    ''' </summary>
    Public Sub ApplyStatus(job As JobContext)
        Select Case job.GetState()
            Case JobStatus.Completed, JobStatus.Failed
                SetSectionExpanded()
                SetWideTopText(job.GetSourceFileName())
                SetWideText(job.GetSourceRoot())
                ' The file size feeds two labels: here with "N0", and below at the right top
                ' through ToFormattedString.
                SetThirdValue(job.GetFileSize())
                SetTotalCount(job.GetRetryCount())
                SetMiddleAmount(job.GetMaxRetries())
                SetLowerAmount(0)
                SetRightTopValue(job.GetFileSize())
                ' For finished jobs the right lower label holds the error message. In the other
                ' expanded branch it holds "0" followed by m_appName.
                SetRightLowerText(job.GetErrorMessage())
                SetRightValueDuration(TimeSpan.Zero)
            Case JobStatus.Queued
                ' SetSectionQueued clears all text first, so the two wide values set next are the
                ' only text left.
                SetSectionQueued()
                SetWideTopText(job.GetSourceFileName())
                SetWideText(job.GetSourceRoot())
            Case Else
                ' SetSectionExpanded does not clear text, so every label is overwritten below to
                ' drop stale values.
                SetSectionExpanded()
                SetWideTopText(job.GetSourceFileName())
                SetWideText(job.GetSourceRoot())
                SetThirdValue(0)
                SetTotalCount(0)
                SetMiddleAmount(0)
                SetLowerAmount(0)
                SetRightTopValue(job.GetFileSize())
                SetRightLowerAmount(0)
                SetRightValueDuration(TimeSpan.Zero)
        End Select
    End Sub

    ''' <summary>
    ''' Shows every item but zeroes only the total and middle counts. All other labels keep whatever
    ''' text they had before.
    ''' </summary>
    Public Sub ResetAmounts()
        SetSectionExpanded()
        SetTotalCount(0)
        SetMiddleAmount(0)
    End Sub

    ''' <summary>
    ''' Hides the layout items but leaves each label's Visible flag alone. Labels turned off by
    ''' SetSectionQueued stay off until SetSectionExpanded turns them back on.
    ''' </summary>
    Private Sub SetSectionCollapsed()
        ClearValues()
        Me.LogoItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.TitleItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.FirstCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.SecondCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.ThirdCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LeftValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LeftLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.MidRightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightTopCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.WideTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.WideValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.ThirdValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.CenterValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.MiddleValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightLowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        SetControlThemes()
    End Sub

    ''' <summary>
    ''' Sets both each label's Visible flag and its layout item's Visibility. Only the first two
    ''' caption labels are switched on here; SetSectionExpanded never changes them.
    ''' </summary>
    Private Sub SetSectionQueued()
        ClearValues()
        Me.LogoItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.TitleItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.FirstCaptionLabel.Visible = True
        Me.SecondCaptionLabel.Visible = True
        Me.ThirdCaptionLabel.Visible = False
        Me.LeftValueLabel.Visible = False
        Me.LeftLowerLabel.Visible = False
        Me.MidRightValueLabel.Visible = False
        Me.RightTopCaptionLabel.Visible = False
        Me.RightCaptionLabel.Visible = False
        Me.RightLowerLabel.Visible = False
        Me.FirstCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.SecondCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.ThirdCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LeftValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LeftLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.MidRightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightTopCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.WideTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.WideValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.ThirdValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.CenterValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.MiddleValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.RightLowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        SetControlThemes()
    End Sub

    ''' <summary>
    ''' Switches caption labels from the third one onward back on, undoing SetSectionQueued. Text is
    ''' left as it was, so callers set values afterwards.
    ''' </summary>
    Private Sub SetSectionExpanded()
        Me.LogoItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.TitleItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.FirstCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.SecondCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.ThirdCaptionLabel.Visible = True
        Me.LeftValueLabel.Visible = True
        Me.LeftLowerLabel.Visible = True
        Me.MidRightValueLabel.Visible = True
        Me.RightTopCaptionLabel.Visible = True
        Me.RightCaptionLabel.Visible = True
        Me.RightLowerLabel.Visible = True
        Me.ThirdCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.LeftValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.LeftLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.MidRightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightTopCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightCaptionItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightLowerItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.WideTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.WideValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.ThirdValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.CenterValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.LowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.MiddleValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightTopValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.RightLowerValueItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        SetControlThemes()
    End Sub

    Private Sub WideTopValueLabel_Click(sender As Object, e As EventArgs) Handles WideTopValueLabel.Click
        Try
            ' The cast assumes the sender is a Label. Any other sender throws, and the Catch below
            ' logs it.
            Dim text As String = CType(sender, Label).Text
            ' Clipboard.SetText throws on an empty string, so clicking a cleared label ends in the
            ' logged error instead of copying.
            Clipboard.SetText(text)
        Catch ex As Exception
            Log.Error(ex, "Failed to copy text to clipboard")
        End Try
    End Sub

    ''' <summary>
    ''' Raised by this control's LookAndFeel. SetControlThemes then reads the color from the default
    ''' look and feel.
    ''' </summary>
    Private Sub OnStyleChanged(sender As Object, e As System.EventArgs)
        SetControlThemes()
    End Sub

    Private Sub SetControlThemes()
        ' Looks up the skin color named "Label" for the default look and feel. Only the caption
        ' labels below are recolored; value labels keep their own color.
        Dim labelColor As Color = DevExpress.Skins.CommonSkins.GetSkin(DevExpress.LookAndFeel.UserLookAndFeel.Default).Colors("Label")

        FirstCaptionLabel.ForeColor = labelColor
        SecondCaptionLabel.ForeColor = labelColor
        ThirdCaptionLabel.ForeColor = labelColor
        LeftValueLabel.ForeColor = labelColor
        LeftLowerLabel.ForeColor = labelColor
        MidRightValueLabel.ForeColor = labelColor
        RightTopCaptionLabel.ForeColor = labelColor
        RightCaptionLabel.ForeColor = labelColor
        RightLowerLabel.ForeColor = labelColor
    End Sub

    Private Sub LogoImage_DoubleClick(sender As Object, e As EventArgs) Handles LogoImage.DoubleClick
        Try
            ' Builds a header line followed by one "caption: value" line per label, taken from the
            ' current label text. AppendLine ends each line with Environment.NewLine.
            Dim copyString As New StringBuilder("Next Tape Details:")
            copyString.AppendLine()
            copyString.AppendLine($"Program Name: {WideTopValueLabel.Text}")
            copyString.AppendLine($"Transfer Device: {RightTopValueLabel.Text}")
            copyString.AppendLine($"Local Site: {WideValueLabel.Text}")
            copyString.AppendLine($"Location Transfer Device: {CenterValueLabel.Text}")
            copyString.AppendLine($"Time left: {MiddleValueLabel.Text}")
            copyString.AppendLine($"Status: {RightLowerValueLabel.Text}")

            Dim result As String = copyString.ToString()

            ' The header guarantees non-empty text, so the empty-string failure of the
            ' single-label copy cannot occur here. Clipboard access errors still reach the Catch.
            Clipboard.SetText(result)
        Catch ex As Exception
            Log.Error(ex, "Failed to copy details to clipboard")
        End Try
    End Sub
End Class
