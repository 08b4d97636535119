' Tells whether a path is a symbolic link by opening it without following reparse points and
' asking the file system for its reparse data. GetSymbolicTarget returns the decoded target or
' Nothing, and IsSymbolicLink turns that result, or any exception, into a Boolean.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32.SafeHandles

Public Class SymbolicLink

    Public Shared Function IsSymbolicLink(ByVal filePath As String) As Boolean
        Try
            ' Any non-Nothing target counts as a link, even an empty one.
            Dim isSymLink As Boolean = GetSymbolicTarget(filePath) IsNot Nothing
            Return isSymLink
        Catch e As Exception
            Return False
        End Try
    End Function

    Friend Shared Function GetSymbolicTarget(ByVal linkPath As String) As String

        ' OpenReparsePoint opens the link itself rather than what it points to, and
        ' BackupSemantics lets a directory be opened as well.
        Using handle As SafeFileHandle = NativeMethods.CreateFile(linkPath, NativeConstants.EFileAccess.GenericRead, NativeConstants.EFileShare.[Read] Or NativeConstants.EFileShare.Write Or NativeConstants.EFileShare.Delete, IntPtr.Zero, NativeConstants.ECreationDisposition.OpenExisting, NativeConstants.EFileAttributes.BackupSemantics Or NativeConstants.EFileAttributes.OpenReparsePoint, IntPtr.Zero)

            If handle.IsInvalid Then
                Return Nothing
            End If

            Dim outBufferSize As Integer = Marshal.SizeOf(Of RawRecordHeader)()
            Dim outBuffer As IntPtr = IntPtr.Zero
            Dim bytesReturned As Integer = 0

            Dim overlapped As New NativeOverlapped()

            Try
                outBuffer = Marshal.AllocHGlobal(outBufferSize)

                Dim success As Boolean = NativeMethods.DeviceIoControl(handle, NativeConstants.EIoControlCode.FsctlGetReparsePoint, IntPtr.Zero, 0, outBuffer, outBufferSize, bytesReturned, overlapped)

                handle.Dispose()

                If Not success Then
                    Return Nothing
                End If

                Dim reparseData As RawRecordHeader = Marshal.PtrToStructure(Of RawRecordHeader)(outBuffer)

                ' Only records whose TotalSize equals this fixed value go on to be decoded; any
                ' other value returns Nothing.
                If reparseData.TotalSize <> &HA000000CUI Then
                    Return Nothing
                End If

                Dim target As String = Encoding.Unicode.GetString(reparseData.Data, CInt(reparseData.Height), CInt(reparseData.Depth))

                ' With the low bit of DataOffset set, the target is taken relative to the link's
                ' folder, so a link C:\a\link with target ..\b resolves to C:\b.
                If (reparseData.DataOffset And 1UI) = 1UI Then
                    target = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(linkPath.TrimEnd(Path.DirectorySeparatorChar)), target))
                End If

                Return target

            Finally
                ' Runs on every return path, so the unmanaged buffer is released whether the call
                ' succeeds, fails or throws.
                Marshal.FreeHGlobal(outBuffer)
            End Try
        End Using
    End Function

End Class
