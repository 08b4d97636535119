''' <summary>
''' The state image of a tree node; None (-1) shows no image.
''' </summary>
Friend Enum StateImageKind As Integer
    None = -1
End Enum
