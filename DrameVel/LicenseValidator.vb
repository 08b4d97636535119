' Checks a parsed REST reply once, in the constructor, and keeps the verdict for IsValid. Validate
' reads records by position: index 1 as version text, 2 as a millisecond Unix timestamp and 3 as a
' build number, while index 0 is not read. The first failing check clears the flag and stops.
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions


Friend NotInheritable Class LicenseValidator

    ''' <summary>
    ''' Starts true, and only Validate clears it, so a reply that passes every check leaves it true.
    ''' </summary>
    Private _isValid As Boolean = True

    Public Sub New(ByVal restApiReply As TableParser)
        If restApiReply Is Nothing Then
            Throw New ArgumentNullException(StringResources2.GetString(-1982302789))
        End If

        Validate(restApiReply)
    End Sub

    Public Function IsValid() As Boolean
        Return _isValid
    End Function

    Private Sub Validate(restApiReply As TableParser)

        ' With fewer than four records, reading index 3 would be out of range.
        If restApiReply.GetRecords().Count < 4 Then

            _isValid = False

            Return
        End If

        Dim versionText As String = restApiReply.GetRecords()(1).GetValue().ToString()

        If Not IsValidVersionText(versionText) Then

            _isValid = False
            Return
        End If

        Dim timestamp As Long = CLng(restApiReply.GetRecords()(2).GetValue())


        If Not IsValidTimestamp(timestamp) Then

            _isValid = False
            Return
        End If

        Dim buildNumber As Integer = CInt(restApiReply.GetRecords()(3).GetValue())

        If buildNumber < 1 Then

            _isValid = False
        End If

    End Sub

    Private Function IsValidVersionText(ByVal versionText As String) As Boolean
        If String.IsNullOrEmpty(versionText) OrElse String.IsNullOrWhiteSpace(versionText) Then Return False

        If versionText.Length < 3 Then Return False

        Dim nonPrintable As String = Nothing
        If versionText.ContainsNonPrintableChars(nonPrintable) Then Return False

        Return True
    End Function

    Private Function IsValidTimestamp(ByVal timestamp As Long) As Boolean
        ' The upper bound moves with the local clock, so a timestamp up to two years ahead still
        ' passes.
        Dim latestTimestamp As Long = RENLAVO.Utilities.DateConverter.ToUnixMilliSeconds(DateTime.Now.AddYears(2))

        If timestamp > latestTimestamp Then Return False

        If timestamp < 1262304000000L Then Return False

        Return True
    End Function
End Class
