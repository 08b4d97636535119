Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Namespace DiscUtils
    ''' <summary>
    ''' A read-only stream over a raw disk. On Windows a device path (\\.\PHYSICALDRIVE0) is opened
    ''' through kernel32 and its length asked of the device; elsewhere the path (a device such as
    ''' /dev/sda, or a file standing in for a drive) is opened as a file, and \\.\PHYSICALDRIVEn is
    ''' the nth disk of /sys/block in name order, as the WMI stand-in numbers the disks (both read
    ''' sys/block and dev under DEVICES_ROOT where it is set).
    ''' </summary>
    Public Class DiskStream
        Inherits Stream

        Private ReadOnly _stream As FileStream
        Private ReadOnly _length As Long

        ''' <summary>The path the stream was opened with.</summary>
        Public ReadOnly Property FilePath As String

        Public Sub New(path As String)
            FilePath = path
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim handle = NativeMethods.CreateFile(path, NativeConstants.EFileAccess.GenericRead, NativeConstants.EFileShare.Read Or NativeConstants.EFileShare.Write, IntPtr.Zero, NativeConstants.ECreationDisposition.OpenExisting, NativeConstants.EFileAttributes.None, IntPtr.Zero)
                If handle.IsInvalid Then Throw New IOException($"Cannot open {path}", Marshal.GetHRForLastWin32Error())
                _stream = New FileStream(handle, FileAccess.Read)
                Dim lengthBuffer As IntPtr = Marshal.AllocHGlobal(8)
                Try
                    Dim returned As Integer
                    If NativeMethods.DeviceIoControl(handle, NativeConstants.EIoControlCode.DiskGetLengthInfo, IntPtr.Zero, 0, lengthBuffer, 8, returned, New NativeOverlapped()) Then
                        _length = Marshal.ReadInt64(lengthBuffer)
                    Else
                        _length = _stream.Length
                    End If
                Finally
                    Marshal.FreeHGlobal(lengthBuffer)
                End Try
            Else
                If path.StartsWith("\\.\PHYSICALDRIVE", StringComparison.OrdinalIgnoreCase) Then
                    Dim root As String = If(Environment.GetEnvironmentVariable("DEVICES_ROOT"), "/")
                    path = IO.Path.Combine(root, "dev", IO.Path.GetFileName(Directory.GetDirectories(IO.Path.Combine(root, "sys/block")).Where(Function(disk) Directory.Exists(IO.Path.Combine(disk, "device"))).OrderBy(Function(disk) IO.Path.GetFileName(disk), StringComparer.Ordinal).ElementAt(Integer.Parse(path.Substring(17)))))
                End If
                _stream = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                _length = _stream.Length
                If _length = 0 Then
                    _length = _stream.Seek(0, SeekOrigin.End)
                    _stream.Seek(0, SeekOrigin.Begin)
                End If
            End If
        End Sub

        Public Overrides ReadOnly Property CanRead As Boolean = True
        Public Overrides ReadOnly Property CanSeek As Boolean = True
        Public Overrides ReadOnly Property CanWrite As Boolean = False

        Public Overrides ReadOnly Property Length As Long
            Get
                Return _length
            End Get
        End Property

        Public Overrides Property Position As Long
            Get
                Return _stream.Position
            End Get
            Set(value As Long)
                _stream.Position = value
            End Set
        End Property

        Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
            Return _stream.Read(buffer, offset, CInt(Math.Max(0, Math.Min(count, _length - _stream.Position))))
        End Function

        Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
            If origin = SeekOrigin.End Then Return _stream.Seek(_length + offset, SeekOrigin.Begin)
            Return _stream.Seek(offset, origin)
        End Function

        Public Overrides Sub Flush()
        End Sub

        Public Overrides Sub SetLength(value As Long)
            Throw New NotSupportedException()
        End Sub

        Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _stream.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
