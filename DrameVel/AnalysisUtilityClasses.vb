''' <summary>
''' Declares shared analysis contracts and data holders: a typed cursor that also evaluates and
''' flushes, a collection that hands out cursors, record position and version structures, and SQLite
''' serial type codes.
''' </summary>
Interface ICursor(Of T)
    Inherits IEvaluator, IFlushable
    Shadows Function GetValue() As T
End Interface

Interface IFlushable
    Sub Flush()
End Interface

Structure RecordLocation
    Public Serial As UInteger
    Public Start As IntPtr
    Public [End] As IntPtr
    Public Length As IntPtr
End Structure

Structure VersionPair
    Public Major As UShort
    Public Minor As UShort
End Structure

Interface IEntryCollection(Of T)
    Inherits IResolver
    Function GetEnumerator() As ICursor(Of T)
End Interface


''' <summary>
''' Constants for serial types - sqlite format
''' </summary>
Enum SerialType
    [Null] = 0
    Integer8 = 1
    Integer16 = 2
    Integer24 = 3
    Integer32 = 4
    Integer48 = 5
    Integer64 = 6
    Floating = 7
    Constant0 = 8
    Constant1 = 9
    Reserved10 = 10
    Reserved11 = 11
    ''' <summary>
    ''' In the SQLite format, even codes from 12 up are blobs of (N-12)/2 bytes, and odd codes from
    ''' 13 up are text of (N-13)/2 bytes.
    ''' </summary>
    Blob = 12
    [String] = 13
End Enum
