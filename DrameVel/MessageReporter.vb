''' <summary>
''' Turns a keyed set of header values into localized log lines, one line per known key.
''' </summary>
Friend NotInheritable Class MessageReporter

    ''' <summary>
    ''' The handler is assigned only in the constructor and is read only by Report, so every line
    ''' this instance produces goes to the same delegate for its whole life.
    ''' </summary>
    Private mHandler As LogMessageHandler

    ''' <summary>
    ''' handler must not be Nothing. It is not checked here, and the first known key reported would
    ''' throw.
    ''' </summary>
    Public Sub New(ByVal handler As LogMessageHandler)
        ' The delegate is stored as given, with no copy or wrapping. Report later calls it
        ' directly, so the caller keeps control of what the handler does.
        mHandler = handler
    End Sub

    ''' <summary>
    ''' Keys not listed below are skipped silently. Lines come out in the enumeration order of
    ''' values, not in key order. Select Case matches by value, so the order of the cases does not
    ''' matter; that is why 98 can sit between 40 and 41.
    ''' </summary>
    Public Sub ReportDictionary(ByVal values As Dictionary(Of Integer, Object))
        ' One variable serves all four date keys. Each date case assigns it before use, so a value
        ' from an earlier iteration never leaks into a later line.
        Dim dateValue As Date

        ' A Nothing dictionary makes this loop throw before any line is reported. Report runs
        ' inside the loop, so a handler that adds or removes entries in values makes the next step
        ' of the enumeration throw InvalidOperationException. For example, {9: "abc", 7: 3, 98:
        ' 12} enumerated in that order gives two lines: first the key 9 message, then the key 98
        ' message. Key 7 matches no case and is ignored.
        For Each item As KeyValuePair(Of Integer, Object) In values
            ' Each key is matched exactly against integer constants. There are no ranges, so a new
            ' key needs its own Case or a place in an existing list.
            Select Case item.Key
                ' Keys 16, 17, 35 and 36 hold dates. CDate throws InvalidCastException if the
                ' stored value cannot be converted, and a string value is parsed with the current
                ' culture.
                Case 16
                    ' A boxed Date passes through CDate unchanged, and only other types need
                    ' converting. If the conversion throws, the loop stops. Lines already reported
                    ' stay reported, and the entries that would have come after it are not
                    ' reported.
                    dateValue = CDate(item.Value)
                    ' Every line is Info and passed with show set to True. All four date keys use
                    ' the same format string.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString045(), dateValue.ToString(StringResources2.GetString(-1982305082))), True)
                Case 17
                    ' This is the same pattern as key 16, with a different message. The only thing
                    ' that sets one date key apart from another is which localized string is used.
                    dateValue = CDate(item.Value)
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString046(), dateValue.ToString(StringResources2.GetString(-1982305082))), True)
                Case 18
                    ' String.Format writes a Nothing value as an empty string, so a missing value
                    ' still produces a line.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString059(), item.Value), True)
                ' Each message string is used as a composite format with item.Value as its only
                ' argument. A resource string that refers to any index other than {0} makes
                ' String.Format throw FormatException, which ends the loop.
                Case 19
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString044(), item.Value), True)
                ' The value is formatted through its own ToString during String.Format. A number
                ' or other non-string value appears in the line in its default text form.
                Case 20
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString048(), item.Value), True)
                Case 21
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString049(), item.Value), True)
                Case 22
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString043(), item.Value), True)
                Case 23
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString054(), item.Value), True)
                Case 24
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString053(), item.Value), True)
                Case 25
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString060(), item.Value), True)
                Case 26
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString051(), item.Value), True)
                Case 27
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString057(), item.Value), True)
                Case 28
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString050(), item.Value), True)
                Case 29
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString052(), item.Value), True)
                Case 30
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString056(), item.Value), True)
                Case 31
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString047(), item.Value), True)
                Case 32
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString055(), item.Value), True)
                Case 33
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString058(), item.Value), True)
                Case 35
                    ' Keys 35 and 36 are date keys too, although they sit apart from 16 and 17.
                    ' Their values must be convertible by CDate in the same way, or this line
                    ' throws.
                    dateValue = CDate(item.Value)
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString040(), dateValue.ToString(StringResources2.GetString(-1982305082))), True)
                Case 36
                    dateValue = CDate(item.Value)
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString013(), dateValue.ToString(StringResources2.GetString(-1982305082))), True)
                Case 37
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString030(), item.Value), True)
                Case 38
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString017(), item.Value), True)
                Case 39
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString021(), item.Value), True)
                Case 40
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString022(), item.Value), True)
                ' Key 98 falls outside the 37 to 78 run that surrounds it, but it still matches
                ' only when the key is exactly 98. The order of this list never decides which
                ' message is chosen.
                Case 98
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString014(), item.Value), True)
                Case 41
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString015(), item.Value), True)
                Case 42
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString032(), item.Value), True)
                Case 43
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString031(), item.Value), True)
                Case 44
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString028(), item.Value), True)
                Case 45
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString037(), item.Value), True)
                ' Keys 99 and 100 are also placed out of numeric order. Like 98, they take effect
                ' only on an exact key match and change nothing for the neighbouring keys 45 and
                ' 46.
                Case 99
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString038(), item.Value), True)
                Case 100
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString039(), item.Value), True)
                Case 46
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString024(), item.Value), True)
                Case 47
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString029(), item.Value), True)
                Case 48
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString036(), item.Value), True)
                Case 49
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString026(), item.Value), True)
                Case 50
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString034(), item.Value), True)
                Case 51
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString041(), item.Value), True)
                Case 52
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString025(), item.Value), True)
                Case 53
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString019(), item.Value), True)
                Case 54
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString035(), item.Value), True)
                Case 55
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString027(), item.Value), True)
                Case 56
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString016(), item.Value), True)
                Case 57
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString018(), item.Value), True)
                Case 58
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString023(), item.Value), True)
                Case 59
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString042(), item.Value), True)
                Case 60
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString020(), item.Value), True)
                Case 61
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString033(), item.Value), True)
                Case 62
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString103(), item.Value), True)
                Case 63
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString110(), item.Value), True)
                Case 64
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString108(), item.Value), True)
                Case 65
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString100(), item.Value), True)
                Case 66
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString101(), item.Value), True)
                Case 67
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString104(), item.Value), True)
                ' Two keys share one message here and in the next case.
                Case 72, 103
                    ' Either key 72 or key 103 gives this one message, so the line does not show
                    ' which of the two keys it came from.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString107(), item.Value), True)
                Case 68, 101
                    ' The message for keys 68 and 101 cannot tell the two keys apart either. A
                    ' caller that passes both gets two lines with the same text and possibly
                    ' different values.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString109(), item.Value), True)
                Case 69
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString105(), item.Value), True)
                Case 70
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString106(), item.Value), True)
                Case 102
                    ' Key 102 has its own message, even though it lies between the paired keys 101
                    ' and 103 handled above.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString129(), item.Value), True)
                Case 71
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString102(), item.Value), True)
                Case 73
                    ' Keys 73 to 78 each map to one message, and no key in that range is shared.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString084(), item.Value), True)
                Case 74
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString085(), item.Value), True)
                Case 75
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString086(), item.Value), True)
                Case 76
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString089(), item.Value), True)
                Case 77
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString087(), item.Value), True)
                Case 78
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString088(), item.Value), True)
                ' The low keys 5, 6 and 9 are handled the same way as the rest; their position at
                ' the end has no effect.
                Case 5
                    ' Low keys such as 7 or 8 have no case and are dropped without notice, just
                    ' like any other key missing from the list.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString006(), item.Value), True)
                Case 6
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString061(), item.Value), True)
                Case 9
                    ' After the last case, an unmatched key falls out of the Select with nothing
                    ' reported. The loop then simply moves on to the next entry.
                    Report(LogLevel.Info, String.Format(ResourceStrings12.LocalizedString093(), item.Value), True)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Every line goes through the one handler set in the constructor.
    ''' </summary>
    Private Sub Report(ByVal level As LogLevel, ByVal message As String, ByVal show As Boolean)
        ' The handler runs synchronously on the caller's thread, once per reported line. An
        ' exception it throws comes straight out of ReportDictionary and stops the loop. A Nothing
        ' handler makes this line throw NullReferenceException on the first known key.
        mHandler.Invoke(level, message, show)
    End Sub

    ''' <summary>
    ''' The show flag is passed through unchanged; what it does is up to the handler.
    ''' </summary>
    Public Delegate Sub LogMessageHandler(ByVal level As LogLevel, ByVal message As String, ByVal show As Boolean)

End Class
