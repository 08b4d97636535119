Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Builds text rows comparing two counts from a summary panel against a file id parsed from its
''' path.
''' </summary>
Friend NotInheritable Class ReportFormatter

    ''' <summary>
    ''' With onlyComparisons set, a row is written only when either count is below the file id. The
    ''' result can then be an empty string, or the header alone.
    ''' </summary>
    Friend Shared Function BuildReportEntry(id As Long, summary As SummaryPanel, includeHeader As Boolean, onlyComparisons As Boolean) As String

        Dim sb As New StringBuilder()
        If includeHeader Then sb.AppendLine(GenerateReportHeader())
        Dim file As String = summary.GetWideTopText()
        Dim filename As String = IO.Path.GetFileName(file)
        ' The file id is 0 when the path has no match, so any non-negative count gets the first
        ' label. For example, id 120, from 150 and to 100 gives fromMatch the first label and
        ' toMatch the second, and the row is kept under onlyComparisons.
        Dim fileId As Long = ParseFileIdentifier(file)
        Dim fromByte As Long = summary.GetTotalCount()
        Dim toByte As Long = summary.GetMiddleAmount()
        Dim hash As String = summary.GetRightLowerValue()
        Dim toMatch As String = If(toByte >= fileId, StringResources2.GetString(-1982297039), StringResources2.GetString(-1982297076))
        Dim fromMatch As String = If(fromByte >= fileId, StringResources2.GetString(-1982297039), StringResources2.GetString(-1982297076))
        If onlyComparisons Then
            Dim toBelowFileId As Boolean = toByte < fileId
            If fromByte < fileId OrElse toBelowFileId Then
                sb.AppendLine([String].Format(StringResources2.GetString(-1982297048), id, filename, fileId, fromByte, toByte, fromMatch, toMatch, hash))
            End If
        Else
            ' This uses the same format string as the header, so the data columns line up with the
            ' header titles.
            sb.AppendLine([String].Format(StringResources2.GetString(-1982297048), id, filename, fileId, fromByte, toByte, fromMatch, toMatch, hash))
        End If

        Return sb.ToString
    End Function

    Private Shared Function GenerateReportHeader() As String
        Dim sb As New StringBuilder
        Dim reportVersionString As String = StringResources2.GetString(-1982296970)
        Dim version As String = Windows.Forms.Application.ProductVersion
        Dim date1 As DateTime = DateTime.Now
        Dim dateString As String = [String].Format(reportVersionString, version, date1.ToString(StringResources2.GetString(-1982305082)))
        Dim header As String = [String].Format(StringResources2.GetString(-1982297048), StringResources2.GetString(-1982296679), StringResources2.GetString(-1982296688), StringResources2.GetString(-1982296704), StringResources2.GetString(-1982326571), StringResources2.GetString(-1982326591), StringResources2.GetString(-1982296641), StringResources2.GetString(-1982296671), StringResources2.GetString(-1982326567))
        sb.AppendLine(dateString)
        sb.AppendLine(header)
        ' The dashed underline is exactly as wide as the formatted header line.
        sb.Append(New [String]("-"c, header.Length))
        Return sb.ToString
    End Function

    Private Shared Function ParseFileIdentifier(relativePath As String) As Long
        Dim fileIdMatch = Regex.Match(
            relativePath,
            StringResources2.GetString(-1982296622)
        )

        Dim fileId As Long = 0
        If (fileIdMatch.Success) Then
            ' If TryParse fails, fileId is set to 0, the same result as no match.
            Long.TryParse(fileIdMatch.Value, fileId)
            Return fileId
        End If
        Return fileId
    End Function

End Class
