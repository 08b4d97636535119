Imports System.Runtime.InteropServices

''' <summary>
''' Values equal the version number in a GUID's version field. A version outside 1 to 4 casts to an
''' undefined member.
''' </summary>
Public Enum GuidVersion
    ''' <summary>
    ''' 	Time-based. Version 1. Most common in the wild.
    ''' </summary>
    TimeBased = 1

    ''' <summary>
    ''' 	Reserved. Version 2.
    ''' </summary>
    Reserved = 2

    ''' <summary>
    ''' 	Name-based. Version 3. Derived from MD5 hash of a given name.
    ''' </summary>
    NameBased = 3

    ''' <summary>
    ''' 	Random. Version 4. Derived from random numbers.
    ''' </summary>
    Random = 4
End Enum
