' Writes a fixed sequence of summary lines through a caller-supplied log delegate: header lines
' with the year, version, start time and operating system; then either a short count warning or
' the record details and validity verdict; then two closing lines. Each line carries a level and a
' Boolean that is passed unchanged to the handler.
Imports RENLAVO.Utilities

Friend NotInheritable Class LicenseReport

#Region "Print Summary"

	Public Sub Run()
		Me.PrintSummary()
	End Sub


	Private Sub Report(level As LogLevel, message As String, flag As Boolean)
		' All output flows through the stored delegate, so the handler alone decides where and how
		' each line appears.
		_logHandler.Invoke(level, message, flag)
	End Sub

	Private Sub PrintSummary()
		Report(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString068(), DateTime.Now.Year), False)
		Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString071(), AppInfo.GetVersionText(), Application.ProductVersion), False)
		Report(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString001(), _startTime.ToString(StringResources2.GetString(-1982297156))), True)
		Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString009(), EnvironmentHelper.GetOperatingSystemInfo()), True)

		' When the flag is set, the limited branch reports only _count and replaces both the
		' record details and the validity check.
		If _flags.HasFlag(NativeInvoker.GetHandle(-84504949555187L)) Then
			PrintLimitedSummary()
		Else
			PrintRecordDetails()
			PrintValidity()
		End If

		Report(LogLevel.OK, ResourceStrings12.LocalizedString073(), True)
		Report(LogLevel.OK, ResourceStrings12.LocalizedString098(), False)
	End Sub


	Private Sub PrintLimitedSummary()
		Report(LogLevel.Warning, String.Format(ResourceStrings12.LocalizedString078(), _count), True)
	End Sub

	Private Sub PrintRecordDetails()
		Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString079(), _record.GetDescription()), True)
		Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString076(), _record.GetName()), True)
		Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString077(), _record.GetOwner()), True)
	End Sub

	Private Sub PrintValidity()
		Dim days As Integer = _daysRemaining
		' The ranges leave 0 out: with _daysRemaining = 0 the Case Else branch runs and logs at OK
		' level, 45 logs an error followed by a warning with the day count, and -3 logs only the
		' error.
		Select Case days
			Case < 0
				Report(LogLevel.Error, String.Format(ResourceStrings12.LocalizedString081(), _record.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))), True)
			Case 1 To 90
				Report(LogLevel.Error, String.Format(ResourceStrings12.LocalizedString080(), _record.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))), True)
				Report(LogLevel.Warning, String.Format(ResourceStrings12.LocalizedString082(), _daysRemaining), True)
			Case Else
				Report(LogLevel.OK, String.Format(ResourceStrings12.LocalizedString080(), _record.GetCreatedAt().ToString(StringResources2.GetString(-1982297156))), True)
		End Select
	End Sub

#End Region

#Region "fields"

	Private ReadOnly _startTime As DateTime
	Private ReadOnly _record As DataRecord

	Private ReadOnly _count As Integer
	Private ReadOnly _daysRemaining As Integer

	Private ReadOnly _flags As StatusFlags

	Private ReadOnly _logHandler As LogHandler

	Public Delegate Sub LogHandler(level As LogLevel, message As String, flag As Boolean)

#End Region

End Class
