''' <summary>
''' Severity scale where Invalid is -1, None is 0, and Low to High rise from 1 to 3.
''' </summary>
Friend Enum ErrorLevel As Integer
    Invalid = -1
    None = 0
    Low = 1
    Medium = 2
    High = 3
End Enum
