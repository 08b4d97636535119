''' <summary>
''' Converts between DateTime and numeric timestamps that count seconds, minutes, days,
''' milliseconds, microseconds or 100-nanosecond ticks from fixed epochs, and decodes packed 32-bit
''' date-time words. Most From methods check their input first: zero and too-small values become
''' DateEmpty, and too-large values clamp to DateMaximum. They then add the count to an epoch
''' DateTime and turn any exception into an empty result. The Google variants scale their input to
''' microseconds and then to ticks for FromFiletime, and the two-part and big-endian forms rebuild
''' one value before calling the single-value converter. The To methods subtract the matching epoch
''' and convert the TimeSpan to the unit, returning 0 if that conversion throws; all members are
''' shared and keep no state.
''' </summary>
Public Class DateConverter
    ''' <summary>
    ''' The separators are quoted so they stay literal; an unquoted ':' would be replaced by the
    ''' current culture's time separator. fffffff writes seven fraction digits, the full tick
    ''' precision. K writes nothing, Z or an offset depending on the value's Kind, while zzz in
    ''' ISO8601WithTimezone always writes the local offset, such as +02:00.
    ''' </summary>
    Public Const ISO8601PreciseWithTimeZone As String = "yyyy'-'MM'-'dd HH':'mm':'ss'.'fffffff K"
    Public Const ISO8601Precise As String = "yyyy'-'MM'-'dd HH':'mm':'ss'.'fffffff"
    Public Const ISO8601ExtendedPattern As String = "yyyy'-'MM'-'dd HH':'mm':'ss'.'fff"
    Public Const ISO8601WithTimezone As String = "yyyy'-'MM'-'dd HH':'mm':'ss'.'fff zzz"
    Public Const ISO8601Pattern As String = "yyyy'-'MM'-'dd HH':'mm':'ss"
    Public Const ISO8601PatternDateOnly As String = "yyyy'-'MM'-'dd"
    ''' <summary>
    ''' Same layout as the standard round-trip "o" format: a T between date and time, seven fraction
    ''' digits and the Kind suffix, so text written with it keeps full tick precision.
    ''' </summary>
    Public Const RoundTripFormat As String = "yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fffffffK"

    ''' <summary>
    ''' Nothing for a DateTime is its default value, 0001-01-01 00:00:00, the same as
    ''' DateTime.MinValue, so a test for DateEmpty also matches the methods below that return
    ''' DateTime.MinValue.
    ''' </summary>
    Public Const DateEmpty As DateTime = Nothing
    ''' <summary>
    ''' The upper clamp drops the fractional second of DateTime.MaxValue, so it is 9999-12-31
    ''' 23:59:59.0000000 with Unspecified Kind.
    ''' </summary>
    Public Shared ReadOnly DateMaximum As DateTime = New DateTime(9999, 12, 31, 23, 59, 59)

    Public Shared Function FromAolSeconds(ByVal seconds As Integer) As DateTime
        ' Shared guard pattern: zero means no date and maps to DateEmpty, as do counts below the
        ' lower bound, while counts above the upper bound clamp to DateMaximum instead of
        ' throwing.
        If (seconds = 0 OrElse seconds < -62135596800L) Then
            Return DateEmpty
        ElseIf (seconds > 253402300799L) Then
            Return DateMaximum
        End If
        ' Counts are seconds from 1980-01-01 00:00:00, so 86400 gives 1980-01-02 and -86400 gives
        ' 1979-12-31.
        Dim dt As DateTime = New DateTime(1980, 1, 1, 0, 0, 0)
        Try
            ' Any value the bounds let through but AddSeconds rejects as out of range still ends
            ' in DateEmpty rather than an exception.
            Return dt.AddSeconds(CDbl(seconds))
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromBirthdate(ByVal ticks As Long) As DateTime
        If (ticks = 0 OrElse ticks < -620403816000000000L) Then
            Return DateEmpty
        ElseIf (ticks > 2534975159990000000L) Then
            Return DateMaximum
        End If
        ' Counts are 100-nanosecond ticks from 1966-12-25 23:20:00, so 10,000,000 ticks gives
        ' 23:20:01 on that day; a negative count reaches back before the epoch.
        Dim dt As DateTime = New DateTime(1966, 12, 25, 23, 20, 0)
        Try
            Return dt.AddTicks(ticks)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    ''' <summary>
    ''' Takes 100-nanosecond ticks from 1601-01-01 00:00:00; 864,000,000,000 ticks is one day and
    ''' gives 1601-01-02. The epoch itself cannot be returned, because zero is read as empty.
    ''' </summary>
    Public Shared Function FromFiletime(ByVal ticks As Long) As DateTime
        If (ticks = 0 OrElse ticks < -504911232000000000L) Then
            Return DateEmpty
        ElseIf (ticks > 2650467743990000000L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1601, 1, 1, 0, 0, 0)
        Try
            Return dt.AddTicks(ticks)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromFiletime(ByVal lowValue As Integer, ByVal highValue As Integer) As DateTime
        ' The low half is masked because CLng sign-extends a negative Integer: with high = 1 and
        ' low = -1, the And turns low into 4294967295, giving 8589934591 instead of 4294967295.
        ' The high half keeps its sign, so a negative high gives negative ticks for the Long
        ' overload's lower bound.
        Return FromFiletime((CLng(highValue) << 32) + (lowValue And &HFFFFFFFFL))
    End Function

    Public Shared Function FromFiletime(ByVal lowValue As UInt32, ByVal highValue As UInt32) As DateTime
        ' UInt32 widens to Long without sign extension, so no mask is needed here.
        Return FromFiletime((CLng(highValue) << 32) + CLng(lowValue))
    End Function

    ''' <summary>
    ''' Unsigned input cannot be negative, so only zero and the upper bound are checked before the
    ''' ticks are added.
    ''' </summary>
    Public Shared Function FromFiletime(ByVal ticks As ULong) As DateTime
        If ticks = 0 Then
            Return DateEmpty
        ElseIf ticks > 2650467743990000000 Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1601, 1, 1, 0, 0, 0)
        Try
            Return dt.AddTicks(ticks)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromGoogleTime(ByVal value As Long) As DateTime
        ' Values are microseconds from 1601-01-01. The bounds are checked before scaling, so value
        ' * 10 stays inside the Long range; for example 1,000,000 becomes 10,000,000 ticks, one
        ' second past the epoch.
        If (value = 0 OrElse value < -50491123200000000L) Then
            Return DateEmpty
        ElseIf (value > 265046774399000000L) Then
            Return DateMaximum
        End If
        Try
            Return FromFiletime(value * 10)
        Catch ex As OverflowException
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromGoogleTime(ByVal value As ULong) As DateTime
        If value = 0 Then
            Return DateEmpty
        ElseIf value > 265046774399000000 Then
            Return DateMaximum
        End If
        Try
            ' The ULong product is narrowed with CLng; the upper bound above keeps it inside the
            ' Long range.
            Return FromFiletime(CLng(value * 10))
        Catch ex As OverflowException
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromGoogleTimeSeconds(ByVal value As Long) As DateTime
        Try
            ' Seconds are scaled to microseconds first. VB checks integer overflow, so a value too
            ' large for the multiplication throws OverflowException, which is caught and returns
            ' DateTime.MinValue, equal to DateEmpty.
            Return FromGoogleTime(value * 1000000)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    Public Shared Function FromGoogleTimeSeconds(ByVal value As ULong) As DateTime
        Try
            Return FromGoogleTime(value * 1000000UL)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    Public Shared Function FromGoogleTimeMilliseconds(ByVal value As Long) As DateTime
        Try
            ' Milliseconds are scaled by 1000 to microseconds, with the same overflow fallback as
            ' the seconds overload: 1500 becomes 1,500,000 microseconds, 1.5 seconds past
            ' 1601-01-01.
            Return FromGoogleTime(value * 1000)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    Public Shared Function FromGoogleTimeMilliseconds(ByVal value As ULong) As DateTime
        Try
            Return FromGoogleTime(value * 1000UL)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Unlike FromGoogleTime this has no zero or bound checks, so 0 returns 1601-01-01 itself.
    ''' Values whose ticks fall outside the DateTime range, or whose multiplication overflows,
    ''' return DateTime.MinValue through the catch.
    ''' </summary>
    Public Shared Function FromGoogleTimeMicroseconds(ByVal value As Long) As DateTime
        Try
            Return New DateTime(1601, 1, 1, 0, 0, 0).AddTicks(value * 10)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    ''' <summary>
    ''' Ticks are counted from 1582-10-15 00:00:00, with the same zero, lower-bound and clamp rules
    ''' as the other tick converters.
    ''' </summary>
    Public Shared Function FromGregorianTime(ByVal value As Long) As DateTime
        If (value = 0 OrElse value < -499163040000000000L) Then
            Return DateEmpty
        ElseIf (value > 2656215935990000000L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1582, 10, 15, 0, 0, 0)
        Try
            Return dt.AddTicks(value)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    ''' <summary>
    ''' Unsigned counterpart: only zero and the upper bound are checked.
    ''' </summary>
    Public Shared Function FromGregorianTime(ByVal value As ULong) As DateTime
        If value = 0 Then
            Return DateEmpty
        ElseIf value > 2656215935990000000 Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1582, 10, 15, 0, 0, 0)
        Try
            Return dt.AddTicks(value)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    ''' <summary>
    ''' Double seconds from 2001-01-01, so fractions carry through AddSeconds: 0.5 gives 2001-01-01
    ''' 00:00:00.5, while exactly 0 is treated as empty.
    ''' </summary>
    Public Shared Function FromMacAbsolute(ByVal seconds As Double) As DateTime
        If (seconds = 0 OrElse seconds < -63113904000.0) Then
            Return DateEmpty
        ElseIf (seconds > 252423993599.0) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(2001, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    ''' <summary>
    ''' Whole seconds from 1904-01-01. The Long, ULong and Double overloads share the epoch and
    ''' upper bound and differ only in how the count reaches AddSeconds.
    ''' </summary>
    Public Shared Function FromMacOS(ByVal seconds As Long) As DateTime
        If (seconds = 0 OrElse seconds < -60052752000L) Then
            Return DateEmpty
        ElseIf (seconds > 255485145599L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1904, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(CDbl(seconds))
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromMacOS(ByVal seconds As ULong) As DateTime
        If seconds = 0 Then
            Return DateEmpty
        ElseIf seconds > 255485145599 Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1904, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(CDbl(seconds))
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromMacOS(ByVal seconds As Double) As DateTime
        If (seconds = 0 OrElse seconds < -60052752000.0) Then
            Return DateEmpty
        ElseIf (seconds > 255485145599.0) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1904, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromModuleDate(ByVal value As UShort) As DateTime
        If value = 0 Then
            Return DateEmpty
        End If
        Try
            ' Counts whole days from 2000-01-01, so 1 gives 2000-01-02 and 366 gives 2001-01-01
            ' because 2000 is a leap year; zero is reserved for empty.
            Return New DateTime(2000, 1, 1).AddDays(CDbl(value))
        Catch e As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromMsDos(ByVal value As UInt32) As DateTime
        If (CULng(value) = 0) Then
            Return DateEmpty

        End If
        Dim year, month, day, hour, min, sec As Integer
        Dim result As DateTime = DateEmpty
        ' The date sits in the high 16 bits and the time in the low 16: bits 25-31 hold years
        ' after 1980, 21-24 the month, 16-20 the day, 11-15 the hour, 5-10 the minute and 0-4
        ' halved seconds. For &H50CF53CA this yields 2020-06-15 10:30:20.
        year = ((value And &HFE000000UI) >> 25) + 1980
        month = (value And &H1E00000) >> 21
        day = (value And &H1F0000) >> 16
        hour = (value And &HF800) >> 11
        min = (value And &H7E0) >> 5
        ' The field stores seconds divided by two, giving two-second resolution: a stored 10 gives
        ' 20 seconds, and stored 30 or 31 give 60 or 62, which IsValidDate rejects.
        sec = (CLng(value And &H1F)) * 2
        ' The fields can hold impossible values such as month 0 or 13, or hour 24 to 31, which the
        ' DateTime constructor would throw on. They are checked first, and the result stays
        ' DateEmpty when they are invalid.
        If (IsValidDate(year, month, day, hour, min, sec)) Then
            result = New DateTime(year, month, day, hour, min, sec)
        End If
        Return result
    End Function

    Public Shared Function FromNetworkTime(ByVal seconds As UInt32) As DateTime
        If CULng(seconds) = 0 Then
            Return DateEmpty
        ElseIf CLng(seconds) > 255611289599 Then
            Return DateMaximum
        End If
        ' Seconds from 1900-01-01; the UInt32 count is widened before comparing and converting, so
        ' it is never read as negative.
        Dim t As DateTime = New DateTime(1900, 1, 1, 0, 0, 0)
        Try
            t = t.AddSeconds(CDbl(seconds))
        Catch
            t = DateEmpty
        End Try
        Return t
    End Function

    ''' <summary>
    ''' Seconds from 1970-01-01. All FromUnixSeconds overloads share this epoch and the zero and
    ''' clamp rules; the unsigned overloads skip the lower bound.
    ''' </summary>
    Public Shared Function FromUnixSeconds(ByVal seconds As Integer) As DateTime
        If (seconds = 0 OrElse seconds < -62135596800L) Then
            Return DateEmpty
        ElseIf (seconds > 253402300799L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(CDbl(seconds))
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixSeconds(ByVal seconds As UInt32) As DateTime
        If CULng(seconds) = 0 Then
            Return DateEmpty
        ElseIf CLng(seconds) > 253402300799L Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixSeconds(ByVal seconds As Int64) As DateTime
        If (seconds = 0 OrElse seconds < -62135596800L) Then
            Return DateEmpty
        ElseIf (seconds > 253402300799L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixSeconds(ByVal seconds As ULong) As DateTime
        If seconds = 0 Then
            Return DateEmpty
        ElseIf seconds > 253402300799 Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixSeconds(ByVal seconds As Double) As DateTime
        If (seconds = 0 OrElse seconds < -62135596800.0) Then
            Return DateEmpty
        ElseIf (seconds > 253402300799.0) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Return dt.AddSeconds(seconds)
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixMicroSeconds(ByVal value As Long) As DateTime
        If (value = 0 OrElse value < -62135596800000000L) Then
            Return DateEmpty
        ElseIf (value > 253402300799000000L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            ' Microseconds are multiplied by 10 to get ticks, and the bounds keep the product
            ' inside the Long range; for example 1,500,000 gives 1970-01-01 00:00:01.5.
            Dim result As DateTime = dt.AddTicks(value * 10)
            Return result
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixMilliseconds(ByVal value As Long) As DateTime
        If (value = 0 OrElse value < -62135596800000L) Then
            Return DateEmpty
        ElseIf (value > 253402300799000L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            ' Milliseconds from 1970-01-01 are passed to AddMilliseconds as a Double, so 1500
            ' gives 00:00:01.5.
            Dim result As DateTime = dt.AddMilliseconds(CDbl(value))
            Return result
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixMilliseconds(ByVal value As Double) As DateTime
        If (value = 0 OrElse value < -62135596800000.0) Then
            Return DateEmpty
        ElseIf (value > 253402300799000.0) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            Dim result As DateTime = dt.AddMilliseconds(value)
            Return result
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixMinutes(ByVal minutes As Long) As DateTime
        If (minutes = 0 OrElse minutes < -1035593280L) Then
            Return DateEmpty
        ElseIf (minutes > 4223371679L) Then
            Return DateMaximum
        End If
        Dim dt As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Try
            ' Minutes from 1970-01-01, so 1440 gives 1970-01-02.
            Return dt.AddMinutes(CDbl(minutes))
        Catch ex As Exception
            Return DateEmpty
        End Try
    End Function

    Public Shared Function FromUnixDays(ByVal days As Integer) As DateTime
        Dim bday As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim d As DateTime
        Try
            ' There is no zero check, so 0 returns 1970-01-01 itself rather than DateEmpty.
            ' Negative days go back before 1970, and results outside the DateTime range return
            ' DateTime.MinValue.
            d = bday.AddDays(CDbl(days))
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
        Return d
    End Function

    Public Shared Function FromUnixDays(ByVal days As Long) As DateTime
        Dim bday As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim d As DateTime
        Try
            d = bday.AddDays(CDbl(days))
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
        Return d
    End Function

    Public Shared Function FromUnixDays(ByVal days As Double) As DateTime
        Dim bday As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim d As DateTime
        Try
            ' The Double overload keeps fractions: 0.5 gives 1970-01-01 12:00.
            d = bday.AddDays(days)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
        Return d
    End Function

    Public Shared Function FromWinDos(ByVal value As UInt32) As DateTime
        If (CULng(value) = 0) Then
            Return DateEmpty

        End If
        Dim year, month, day, hour, min, sec As Integer
        Dim result As DateTime = DateEmpty
        ' The reverse layout of FromMsDos: the date is in the low 16 bits (9-15 years after 1980,
        ' 5-8 month, 0-4 day) and the time in the high 16 (27-31 hour, 21-26 minute, 16-20 halved
        ' seconds). For &H53CA50CF this gives 2020-06-15 10:30:20.
        year = ((value And &HFE00) >> 9) + 1980
        month = (value And &H1E0) >> 5
        day = (value And &H1F)
        hour = (value And &HF8000000UI) >> 27
        min = (value And &H7E00000) >> 21
        sec = (value And &H1F0000) >> 16
        sec = sec * 2
        If (IsValidDate(year, month, day, hour, min, sec)) Then
            result = New DateTime(year, month, day, hour, min, sec)
        End If
        Return result
    End Function

    Public Shared Function FromWinDosBE(ByVal value As UInt32) As DateTime
        Dim valueBytes() As Byte = System.BitConverter.GetBytes(value)
        ' Swaps the two bytes inside each 16-bit half, so &HCA53CF50 becomes &H53CA50CF before
        ' decoding. GetBytes and ToUInt32 use the same host byte order, so the swap gives the same
        ' result on either order.
        Dim v As UInt32 = System.BitConverter.ToUInt32({valueBytes(1), valueBytes(0), valueBytes(3), valueBytes(2)}, 0)
        Return FromWinDos(v)
    End Function

    Public Shared Function ToBirthdate(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1966, 12, 25, 23, 20, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            ' Returns the exact tick difference from the epoch, so earlier dates give negative
            ' counts. DateTime subtraction ignores Kind, so a Utc or Local value is measured as if
            ' it were on the epoch's clock.
            span = value - epoch
            valueTicks = span.Ticks
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToFiletime(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1601, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            ' Exact 100-nanosecond ticks since 1601-01-01. The epoch itself gives 0, which
            ' FromFiletime reads back as DateEmpty, and DateEmpty gives a negative count.
            span = value - epoch
            valueTicks = span.Ticks
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToGoogleTime(ByVal value As DateTime) As Long
        Dim valueTicks As Long = 0
        Try
            ' Integer division truncates toward zero and drops sub-microsecond ticks: 15 ticks
            ' gives 1, and -15 gives -1.
            valueTicks = ToFiletime(value) \ 10
        Catch ex As Exception
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToGregorianTime(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1582, 10, 15, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            valueTicks = span.Ticks
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToMacAbsolute(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(2001, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' TotalSeconds is a Double, and the implicit conversion to Long rounds to the nearest
            ' whole second with ties to even, so 1.5 gives 2 and 2.5 gives 2. The other To methods
            ' that read a Total property round the same way.
            valueTicks = span.TotalSeconds
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToMacOS(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1904, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            valueTicks = span.TotalSeconds
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToModuleDate(ByVal value As DateTime) As UShort
        Dim Epoch As DateTime = New DateTime(2000, 1, 1)
        Dim span As TimeSpan
        Dim valueDays As UShort
        Try
            span = value - Epoch
            ' TotalDays is rounded into a UShort, so 2000-01-03 12:00 (2.5 days) gives 2. A
            ' rounded count that is negative or above 65535 makes the conversion throw, and the
            ' catch returns 0.
            valueDays = span.TotalDays
        Catch e As Exception
            Return valueDays
        End Try
        Return valueDays
    End Function

    Public Shared Function ToNetworkTime(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1900, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' Seconds since 1900-01-01, rounded to the nearest second.
            valueTicks = span.TotalSeconds
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToUnixDays(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' Days are rounded, not floored: 1970-01-01 18:00 is 0.75 days and gives 1, and
            ' 1969-12-31 18:00 gives 0.
            valueTicks = span.TotalDays
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToUnixHours(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' Whole hours are rounded with ties to even: 1970-01-01 01:30 gives 2, and so does
            ' 02:30.
            valueTicks = span.TotalHours
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToUnixMicroSeconds(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks, microSeconds As Long
        valueTicks = 0
        microSeconds = 0
        Try
            span = value - epoch
            valueTicks = span.Ticks
            ' Ticks are divided by 10 with integer division, which truncates toward zero, so 15
            ' ticks past the epoch gives 1 microsecond.
            If valueTicks <> 0 Then microSeconds = CLng(valueTicks) \ 10
        Catch
            Return microSeconds
        End Try
        Return microSeconds
    End Function

    Public Shared Function ToUnixMilliSeconds(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' TotalMilliseconds is rounded to a whole millisecond when it is converted to Long.
            valueTicks = span.TotalMilliseconds
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToUnixMinutes(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' Minutes are rounded to the nearest whole minute, so 00:01:30 gives 2.
            valueTicks = span.TotalMinutes
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    Public Shared Function ToUnixSeconds(ByVal value As DateTime) As Long
        Dim epoch As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)
        Dim span As TimeSpan
        Dim valueTicks As Long = 0
        Try
            span = value - epoch
            ' Seconds from 1970-01-01 are rounded to the nearest second; Kind is ignored, so a
            ' Local value is not shifted to UTC first.
            valueTicks = span.TotalSeconds
        Catch
            Return valueTicks
        End Try
        Return valueTicks
    End Function

    ''' <summary>
    ''' Range check for the fields decoded by FromMsDos and FromWinDos, run before any DateTime is
    ''' built from them.
    ''' </summary>
    Private Shared Function IsValidDate(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer, ByVal hour As Integer, ByVal minute As Integer, ByVal second As Integer) As Boolean
        If month < 1 OrElse month > 12 Then
            Return False
        End If
        ' Month is checked first because DaysInMonth throws for a month outside 1-12. The decoded
        ' year is always 1980 to 2107 from a 7-bit field, which DaysInMonth accepts, and February
        ' 29 passes only in leap years.
        If day < 1 OrElse day > DateTime.DaysInMonth(year, month) Then
            Return False
        End If
        If hour < 0 OrElse hour > 23 Then
            Return False
        End If
        If (minute < 0 OrElse minute > 59) Then
            Return False
        End If
        If second < 0 OrElse second > 59 Then
            Return False
        End If
        Return True
    End Function
End Class
