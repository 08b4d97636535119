''' <summary>
''' How a renamed header field name is cased. None until a rule is found.
''' </summary>
Friend Enum CaseStyle As Integer
    None = 0
    Preserve = 1
    Lower = 2
    Alternate = 3
End Enum
