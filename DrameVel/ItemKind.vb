''' <summary>
''' Only 0 and 17 are defined. Special must keep the explicit value 17.
''' </summary>
Friend Enum ItemKind As Integer
    Success = 0
    Special = 17
End Enum
