' Holds private rules for status flags and numeric type ids. One decides whether an effective date
' is shown for given status flags. Others test which type ids fall in the swappable or swapped
' title ranges, and a last one does a typed lookup in an integer-keyed argument dictionary.
Option Compare Binary
Option Explicit On
Option Strict On

Friend NotInheritable Class DateValidation

#Region "Show Effective Date?"

    Private Shared Function ShouldShowEffectiveDate(dateEffective As Date, srType As StatusFlags) As Boolean
        ' With Bit29 set, the date shows only when it is unset (Date.MinValue), and this branch
        ' wins over the Bit15/Bit2 check below.
        If (srType And StatusFlags.Bit29) = StatusFlags.Bit29 Then
            If dateEffective = System.DateTime.MinValue Then Return True
            Return False
        ElseIf FlagExtensions.AnyFlagSet(srType, New StatusFlags() {StatusFlags.Bit15, StatusFlags.Bit2}) Then
            'should only show for 6 years.
            If Not IsWithinYears(DateTime.UtcNow, dateEffective, 6) Then Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Only an upper bound is checked, so any past date passes; with years = 6, a date one day past
    ''' now plus six years fails.
    ''' </summary>
    Private Shared Function IsWithinYears(dateCurrent As DateTime, dateEffective As DateTime, years As Integer) As Boolean
        Dim dateEnd As DateTime = dateCurrent.AddYears(years)
        If (dateEffective > dateEnd) Then Return False
        Return True
    End Function

#End Region

#Region "Title Swapping"

    Private Shared Function IsSwappableTitleType(srTypeId As UInteger) As Boolean
        Select Case srTypeId
            ' Bounds are inclusive, so 500000 and 510000 match but 510001 does not.
            Case 500000UI To 510000UI,
                 700000UI To 799999UI
                Return True
            Case Else : Return False
        End Select
    End Function

    Private Shared Function IsSwappedTitleType(srTypeId As UInteger) As Boolean
        Select Case srTypeId
            Case 10000UI To 11800UI,
                 30000UI To 31500UI,
                 40000UI To 45000UI,
                 90100UI To 99990UI,
                 99999UI
                Return True
            Case Else : Return False
        End Select
    End Function

#End Region

#Region "Arguments"

    ''' <summary>
    ''' A missing key returns Nothing, which becomes the default of T (0 for numbers); a present
    ''' value that cannot convert to T throws.
    ''' </summary>
    Private Shared Function GetArgument(Of T)(ByVal _args As Dictionary(Of Integer, Object), key As FieldKey) As T
        If _args.ContainsKey(CType(key, Integer)) = False Then
            Return Nothing
        End If
        Return CType(_args(CType(key, Integer)), T)
    End Function

#End Region

End Class
