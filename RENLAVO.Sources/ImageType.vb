''' <summary>
''' The format a set of segment files is written in, for which ExtensionHelper builds the segment
''' extensions. DrameVel's image readers name the E01, S01 and L01 kinds EnCase, SMART and LinEn,
''' and take Ex01 and Lx01 by their values 2 and 4.
''' </summary>
Public Enum ImageType
    Unknown = 0
    E01 = 1
    Ex01 = 2
    L01 = 3
    Lx01 = 4
    Smart = 5
    EnCase = E01
    LinEn = L01
End Enum
