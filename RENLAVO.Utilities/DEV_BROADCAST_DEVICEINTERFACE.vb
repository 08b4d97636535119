' Managed mirror of the Win32 device-interface broadcast record, laid out sequentially with
' Unicode characters.
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
Public Structure DEV_BROADCAST_DEVICEINTERFACE
    Public dbcc_size As Integer
    Public dbcc_devicetype As Integer
    Public dbcc_reserved As Integer
    ''' <summary>
    ''' Both arrays marshal inline at fixed sizes: 16 bytes of class GUID, then 128 UTF-16
    ''' characters of name.
    ''' </summary>
    <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=16, ArraySubType:=UnmanagedType.U1)> _
    Public dbcc_classguid As Byte()
    <MarshalAsAttribute(UnmanagedType.ByValArray, SizeConst:=128)> _
    Public dbcc_name As Char()
End Structure
