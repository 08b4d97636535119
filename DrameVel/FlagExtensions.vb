''' <summary>
''' Extension methods test StatusFlags and OptionFlags values bitwise, one overload per enum; each
''' check ANDs value with a flag and counts it set only when every bit of that flag is present.
''' </summary>
Friend Module FlagExtensions

    <Runtime.CompilerServices.Extension()>
    Public Function AllFlagsSet(ByVal value As StatusFlags, ByVal ParamArray flags() As StatusFlags) As Boolean
        For Each flag In flags
            ' Value 6 with flag 3 gives 2, not 3, so this returns False; an empty flags list skips
            ' the loop and yields True.
            If (value And flag) <> flag Then Return False
        Next
        Return True
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function AnyFlagSet(ByVal value As StatusFlags, ByVal ParamArray flags() As StatusFlags) As Boolean
        For Each flag In flags
            ' A zero flag always matches, since value And 0 equals 0; an empty list returns False.
            If (value And flag) = flag Then Return True
        Next
        Return False
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function MaskMatches(ByVal value As StatusFlags, ByVal mask As StatusFlags) As Boolean
        ' A zero mask always matches, so this returns True for any value.
        Return CInt(value And mask) = CInt(mask)
    End Function

    ''' <summary>
    ''' The OptionFlags overloads follow the same rules as the StatusFlags ones above.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function AllFlagsSet(ByVal value As OptionFlags, ByVal ParamArray flags() As OptionFlags) As Boolean
        For Each flag In flags
            If (value And flag) <> flag Then Return False
        Next
        Return True
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function AnyFlagSet(ByVal value As OptionFlags, ByVal ParamArray flags() As OptionFlags) As Boolean
        For Each flag In flags
            If (value And flag) = flag Then Return True
        Next
        Return False
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function MaskMatches(ByVal value As OptionFlags, ByVal mask As OptionFlags) As Boolean
        Return CInt(value And mask) = CInt(mask)
    End Function

End Module
