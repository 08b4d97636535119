''' <summary>
''' Where an opened case file lies. An unset owner (0) is neither.
''' </summary>
Friend Enum FileOwner As Integer
    Local = 1
    Remote = 2
End Enum
