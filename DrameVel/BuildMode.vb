''' <summary>
''' Two build modes: Standard is stored as 0 and Debug as 1.
''' </summary>
Friend Enum BuildMode As Integer
    Standard = 0
    Debug = 1
End Enum
