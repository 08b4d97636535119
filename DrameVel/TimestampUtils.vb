''' <summary>
''' Tells which clock a stored number most likely comes from, by the unit that puts it between
''' 2008-09-01 (the first browser records kept) and two years from now.
''' </summary>
Friend NotInheritable Class TimestampUtils

    Private Shared ReadOnly Earliest As New DateTime(2008, 9, 1, 0, 0, 0, DateTimeKind.Utc)
    Private Shared ReadOnly UnixEpoch As New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
    Private Shared ReadOnly WindowsEpoch As New DateTime(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
    Private Shared ReadOnly MacEpoch As New DateTime(2001, 1, 1, 0, 0, 0, DateTimeKind.Utc)

    ''' <summary>
    ''' Checks the units from the finest down: FILETIME (100 ns from 1601), Google time (µs from
    ''' 1601), Unix µs, ms and s, then Mac absolute time (s from 2001). Unknown when none fits.
    ''' </summary>
    Public Shared Function IdentifyAlgorithm(value As Long) As TimestampAlgorithm
        If Fits(value, WindowsEpoch, TimeSpan.TicksPerSecond) Then Return TimestampAlgorithm.WindowsFileTime
        If Fits(value, WindowsEpoch, 1000000L) Then Return TimestampAlgorithm.GoogleTime
        If Fits(value, UnixEpoch, 1000000L) Then Return TimestampAlgorithm.UnixMicroseconds
        If Fits(value, UnixEpoch, 1000L) Then Return TimestampAlgorithm.UnixMilliseconds
        If Fits(value, UnixEpoch, 1L) Then Return TimestampAlgorithm.UnixSeconds
        If Fits(value, MacEpoch, 1L) Then Return TimestampAlgorithm.MacAbsoluteTime
        Return TimestampAlgorithm.Unknown
    End Function

    ''' <summary>
    ''' The unit of a Unix timestamp, judged by its size: seconds up to 10^11, then milliseconds,
    ''' microseconds and nanoseconds, each a thousand times more.
    ''' </summary>
    Public Shared Function GetUnixResolution(value As Long) As RENLAVO.Utilities.TimestampResolution
        Dim magnitude As Long = Math.Abs(value)
        If magnitude < 100000000000L Then Return RENLAVO.Utilities.TimestampResolution.Seconds
        If magnitude < 100000000000000L Then Return RENLAVO.Utilities.TimestampResolution.Milliseconds
        If magnitude < 100000000000000000L Then Return RENLAVO.Utilities.TimestampResolution.Microseconds
        Return RENLAVO.Utilities.TimestampResolution.Nanoseconds
    End Function

    Private Shared Function Fits(value As Long, epoch As DateTime, unitsPerSecond As Long) As Boolean
        Dim low As Decimal = CDec((Earliest - epoch).TotalSeconds) * unitsPerSecond
        Dim high As Decimal = CDec((DateTime.UtcNow.AddYears(2) - epoch).TotalSeconds) * unitsPerSecond
        Return value >= low AndAlso value <= high
    End Function

End Class

Friend Enum TimestampAlgorithm
    Unknown = 0
    WindowsFileTime
    GoogleTime
    UnixMicroseconds
    UnixMilliseconds
    UnixSeconds
    MacAbsoluteTime
End Enum
