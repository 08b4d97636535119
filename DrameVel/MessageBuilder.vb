' Builds user-facing text from resource strings, either as one concatenated block or as a
' load-failure message with its format detail inserted.
Imports System.Text

Friend Module MessageBuilder

  ''' <summary>
  ''' Thirteen resource strings are joined in a fixed order with no separators, so the order of the
  ''' calls decides the output.
  ''' </summary>
  Friend Function BuildText() As String
    Dim id As New StringBuilder
    id.Append(ResourceStrings8.GetSecondaryText())
    id.Append(ResourceStrings8.GetTitleText())
    id.Append(ResourceStrings8.GetHeaderText())
    id.Append(ResourceStrings8.GetFooterText())
    id.Append(ResourceStrings8.GetPromptText())
    id.Append(ResourceStrings8.GetWarningText())
    id.Append(ResourceStrings8.GetErrorText())
    id.Append(ResourceStrings8.GetInfoText())
    id.Append(ResourceStrings8.GetHintText())
    id.Append(ResourceStrings8.GetLabelText())
    id.Append(ResourceStrings8.GetTooltipText())
    id.Append(ResourceStrings8.GetCaptionText())
    id.Append(ResourceStrings8.GetNoticeText())
    Return id.ToString()
  End Function

  Friend Function FormatLabel() As String
    ' The invalid-format text fills the placeholder in the load-failure template.
    Return String.Format(StringResources.LoadFailedMessage(), StringResources.InvalidFormatMessage())
  End Function

End Module
