''' <summary>
''' Mutable value pair of integer X and Y positions.
''' </summary>
Friend Structure Coordinate

    Public X As Integer
    Public Y As Integer

End Structure
