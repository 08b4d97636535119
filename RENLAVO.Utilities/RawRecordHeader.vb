' Header of twenty bytes of fields, then a 131068-byte inline array, so it marshals as 131088
' bytes.
Imports System.Runtime.InteropServices

Friend Structure RawRecordHeader
    Public TotalSize As UInteger
    Public Flags As UShort
    Public Version As UShort
    Public EntryType As UShort
    Public Width As UShort
    Public Height As UShort
    Public Depth As UShort
    Public DataOffset As UInteger
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=131068)>
    Public Data As Byte()
End Structure
