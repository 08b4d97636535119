Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32.SafeHandles

''' <summary>
''' kernel32 calls for raw devices and reparse points (Windows only).
''' </summary>
Friend NotInheritable Class NativeMethods

    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Friend Shared Function CreateFile(fileName As String, access As NativeConstants.EFileAccess, share As NativeConstants.EFileShare, securityAttributes As IntPtr,
                                      creationDisposition As NativeConstants.ECreationDisposition, flagsAndAttributes As NativeConstants.EFileAttributes, templateFile As IntPtr) As SafeFileHandle
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function DeviceIoControl(device As SafeFileHandle, ioControlCode As NativeConstants.EIoControlCode, inBuffer As IntPtr, inBufferSize As Integer,
                                           outBuffer As IntPtr, outBufferSize As Integer, ByRef bytesReturned As Integer, ByRef overlapped As NativeOverlapped) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

End Class

Friend NotInheritable Class NativeConstants

    <Flags>
    Friend Enum EFileAccess As UInteger
        GenericRead = &H80000000UI
    End Enum

    <Flags>
    Friend Enum EFileShare As UInteger
        None = 0
        [Read] = 1
        Write = 2
        Delete = 4
    End Enum

    Friend Enum ECreationDisposition As UInteger
        OpenExisting = 3
    End Enum

    <Flags>
    Friend Enum EFileAttributes As UInteger
        None = 0
        OpenReparsePoint = &H200000UI
        BackupSemantics = &H2000000UI
    End Enum

    Friend Enum EIoControlCode As UInteger
        DiskGetLengthInfo = &H7405CUI
        FsctlGetReparsePoint = &H900A8UI
    End Enum

End Class
