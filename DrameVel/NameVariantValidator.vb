Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Checks one header-renaming profile entry and derives its case style. After construction the
''' status is Valid, PrefixMatch or Invalid, never Unknown; the case style stays None whenever the
''' status is Invalid.
''' </summary>
Friend NotInheritable Class NameVariantValidator

#Region " Fields "

    REM /// <summary>Gets recovery result.</summary>
    Private _status As RecordFormat = RecordFormat.Unknown

    REM /// <summary>Gets header field renaming rule.</summary>
    Private _caseStyle As CaseStyle = CaseStyle.None

    REM /// <summary>Gets the header field name defined by the user.</summary>
    Private _sourceName As String = String.Empty

    REM /// <summary>Gets the target header field name.</summary>
    Private _targetName As String = String.Empty

    REM /// <summary>Gets the simplified header field name.</summary>
    Private _simplifiedName As String = String.Empty

    REM /// <summary>Gets the substring of the target header field name common with the simplified
    REM /// header field name.</summary>
    Private _commonPrefix As String = String.Empty

#End Region

#Region " Construction and destruction "

    REM /// <summary>Inits this profile entry from a parsed record.</summary>
    REM /// <param name="record">A parsed record with the entry values.</param>
    Public Sub New(ByVal record As TableParser)

        REM // Validate the argument
        If (record Is Nothing) Then Throw New ArgumentNullException(StringResources2.GetString(-1982321273))

        REM // Parse profile entry values
        ParseRecord(record)

    End Sub

#End Region

#Region " Gets "

    REM /// <summary>Gets header field renaming rule.</summary>
    Public Function GetCaseStyle() As CaseStyle
        Return Me._caseStyle
    End Function

    REM /// <summary>Gets recovery result.</summary>
    Public Function GetStatus() As RecordFormat
        Return Me._status
    End Function

    REM /// <summary>Gets the substring of the target header field name common with the simplified
    REM /// header field name.</summary>
    Public Function GetCommonPrefix() As String
        Return Me._commonPrefix
    End Function

#End Region

    ''' <summary>
    ''' Checks run in order and stop at the first failure. Fields 0 and 1 hold the search range, 2
    ''' the source name and 3 the target. Only the source is checked for repeated and non-printable
    ''' characters.
    ''' </summary>
    Private Sub ParseRecord(ByVal record As TableParser)

        REM // Verify we have all the fields required
        If (Not ErrorReporter.LogAndReturn((record.GetRecords().Count >= 4), String.Format(StringResources2.GetString(-1982321232), record.GetRecords().Count, 4), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // Get profile entry fields as strings
        Me._sourceName = record.GetRecords()(2).GetValue().ToString()
        Me._targetName = record.GetRecords()(3).GetValue().ToString()

        REM // Header field name cannot be blank
        If (Not ErrorReporter.LogAndReturn((Not String.IsNullOrWhiteSpace(Me._sourceName)), StringResources2.GetString(-1982321326), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // New header field name cannot be blank
        If (Not ErrorReporter.LogAndReturn((Not String.IsNullOrWhiteSpace(Me._targetName)), StringResources2.GetString(-1982321299), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // Header field name cannot have more than 2 repeated adjacent characters
        If (Not ErrorReporter.LogAndReturn(Not StringExtension.ContainsRepeatedCharacters(Me._sourceName, 2), String.Format(StringResources2.GetString(-1982322044), Me._sourceName), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // Parse search start and end
        Dim nStart As Long, nEnd As Long
        Dim sNonPrintable As String = Nothing

        REM // Header field name cannot contain non-printable characters
        If (Not ErrorReporter.LogAndReturn(Not StringExtension.ContainsNonPrintableChars(Me._sourceName, sNonPrintable), String.Format(StringResources2.GetString(-1982321977), Me._sourceName), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        ' The range is read only after the names pass. A value CLng cannot convert throws out of
        ' the constructor instead of marking the entry Invalid.
        nStart = CLng(record.GetRecords()(0).GetValue())
        nEnd = CLng(record.GetRecords()(1).GetValue())

        REM // Start of search range cannot be less than 1 header field line number
        If (Not ErrorReporter.LogAndReturn((nStart >= 1), String.Format(StringResources2.GetString(-1982322119), nStart, 1), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // End of search range cannot be less than 1 header field line number
        If (Not ErrorReporter.LogAndReturn((nEnd >= 1), String.Format(StringResources2.GetString(-1982322140), nEnd, 1), StringResources2.GetString(-1982321204),
            StringResources2.GetString(-1982321155))) Then
            Me._status = RecordFormat.Invalid
            Exit Sub
        End If

        REM // Define the new renaming rule
        Me.DefineCaseStyle()

    End Sub

    REM /// <summary>Defines the renaming rule based on the difference between the source header field name
    REM /// and its new value defined by the user.</summary>
    Private Sub DefineCaseStyle()

        ' A target whose lower-case form equals the source, such as source 'host' and target
        ' 'Host', keeps its casing and skips simplification.
        If (Me._sourceName.Length = Me._targetName.Length) AndAlso
           (String.Equals(Me._sourceName, Me._targetName.ToLower(), System.StringComparison.InvariantCulture)) Then
            Me._caseStyle = CaseStyle.Preserve
            Me._status = RecordFormat.Valid
            Exit Sub
        End If

        REM // Create simplified header field name
        Me._simplifiedName = Me.SimplifyName(Me._sourceName)

        REM // If the simplified header field name is identical to
        REM // the target header field name, we do not need to do anything
        If (String.Equals(Me._simplifiedName, Me._targetName)) Then
            Me._caseStyle = CaseStyle.Lower
            Me._status = RecordFormat.Valid
            Exit Sub
        End If

        REM // Check if the target header field name shares a prefix
        REM // with the simplified header field name
        Me._status = Me.FindCommonPrefix()

        REM // Define the renaming rule based on prefix
        Select Case Me._status

            Case RecordFormat.PrefixMatch
                ' Case is judged on the shared prefix, which is taken from the target, not on the
                ' whole target.
                Me._caseStyle = Me.DetectCaseStyle(Me._sourceName, Me._commonPrefix)

            Case RecordFormat.Valid
                Me._caseStyle = Me.DetectCaseStyle(Me._sourceName, Me._targetName)

            Case RecordFormat.Unknown, RecordFormat.Invalid
                REM // Nothing to do

        End Select

    End Sub

    ''' <summary>
    ''' Capitals in the new name give Preserve. Capitals only in the old name give Lower, e.g. old
    ''' 'Accept', new 'accept'. No capitals in either also gives Preserve.
    ''' </summary>
    Private Function DetectCaseStyle(ByVal sOldName As String, ByVal sNewName As String) As CaseStyle

        If (StringExtension.ContainsUpperChars(sNewName)) Then
            Return CaseStyle.Preserve
        ElseIf (StringExtension.ContainsUpperChars(sOldName)) Then
            Return CaseStyle.Lower
        Else
            Return CaseStyle.Preserve
        End If

    End Function

    REM /// <summary>Checks if the target header field name shares a prefix with the simplified header field name.</summary>
    REM /// <returns>The result of the comparison.</returns>
    Private Function FindCommonPrefix() As RecordFormat

        Dim nLength As Integer

        REM // For limit optimization
        nLength = Math.Min(Me._simplifiedName.Length, Me._targetName.Length) - 1
        Dim nFoot As Integer = 0

        REM // Count the leading characters both names share
        For nFoot = 0 To nLength
            If (Me._simplifiedName.Chars(nFoot) <> Me._targetName.Chars(nFoot)) Then
                Exit For
            End If
        Next

        REM // If there are less than 3 identical characters, we don't suspect relation here
        If (nFoot < 3) Then
            Return RecordFormat.Invalid
        ElseIf (nFoot = Me._sourceName.Length) Then
            Return RecordFormat.Valid
        End If

        REM // We will use this prefix in renaming
        Me._commonPrefix = Me._targetName.Substring(0, nFoot)
        Return RecordFormat.PrefixMatch

    End Function

    REM /// <summary>Simplifies header field name.</summary>
    Private Function SimplifyName(ByVal sName As String) As String

        ' The replacements run in order, each on the previous output. Lower-casing comes last, so
        ' the patterns see the original casing; ToLower uses the current culture.
        sName = Regex.Replace(sName, StringResources2.GetString(-1982322097), String.Empty)

        sName = Regex.Replace(sName, StringResources2.GetString(-1982322056), String.Empty)

        sName = Regex.Replace(sName, StringResources2.GetString(-1982322059), StringResources2.GetString(-1982322080))

        REM // Strip padding spaces
        sName = sName.Trim()

        REM // Done, convert to lower
        Return sName.ToLower()

    End Function

End Class
