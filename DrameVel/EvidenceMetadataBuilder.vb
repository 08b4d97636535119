' Collects the user-entered evidence metadata of an EvfStream into a dictionary keyed by fixed
' integers, adding each entry only when it holds a value.
Imports RENLAVO.Utilities.DiscUtils

Friend NotInheritable Class EvidenceMetadataBuilder

	''' <summary>
	''' Erzeugt ein Dictionary mit allen Values (durch den Benutzer einzugebende Metadaten).
	''' </summary>
	Public Shared Function BuildEvidenceMetadata(stream As EvfStream) As Dictionary(Of Int32, Object)
		Dim values As New Dictionary(Of Int32, Object)
		' In VB, = Nothing compares against the type's default value, so a value left at its
		' default is skipped instead of being stored.
		If Not stream.DateAcquired = Nothing Then values.Add(16, stream.DateAcquired)
		If Not stream.DateSystem = Nothing Then values.Add(17, stream.DateSystem)
		If Not String.IsNullOrEmpty(stream.UniqueDescription) Then values.Add(18, stream.UniqueDescription)
		If Not String.IsNullOrEmpty(stream.CaseNumber) Then values.Add(19, stream.CaseNumber)
		If Not String.IsNullOrEmpty(stream.EvidenceNumber) Then values.Add(20, stream.EvidenceNumber)
		If Not String.IsNullOrEmpty(stream.Examiner) Then values.Add(21, stream.Examiner)
		If Not String.IsNullOrEmpty(stream.AcquisitionVersion) Then values.Add(22, stream.AcquisitionVersion)
		If Not String.IsNullOrEmpty(stream.OSVersion) Then values.Add(23, stream.OSVersion)
		If Not String.IsNullOrEmpty(stream.Notes) Then values.Add(24, stream.Notes)
		' Key 25 is never filled here, so the hash entries continue at 26.
		If Not String.IsNullOrEmpty(stream.MD5Hash) Then values.Add(26, stream.MD5Hash)
		If Not String.IsNullOrEmpty(stream.SHA1Hash) Then values.Add(27, stream.SHA1Hash)

		If Not String.IsNullOrEmpty(stream.Guid) Then values.Add(28, stream.Guid)
		If Not String.IsNullOrEmpty(stream.Model) Then values.Add(29, stream.Model)
		If Not String.IsNullOrEmpty(stream.SerialNumber) Then values.Add(30, stream.SerialNumber)
		If Not String.IsNullOrEmpty(stream.DeviceLabel) Then values.Add(31, stream.DeviceLabel)
		If Not String.IsNullOrEmpty(stream.ProcessId) Then values.Add(32, stream.ProcessId)

		' TotalSectors is the one entry added unconditionally, so a stream with no text metadata
		' still yields a dictionary that holds key 33.
		values.Add(33, stream.TotalSectors)
		Return values
	End Function

End Class
