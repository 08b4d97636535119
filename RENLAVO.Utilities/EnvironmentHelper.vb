Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Facts about the machine and the running program, for logs, reports and the about box.
''' </summary>
Public NotInheritable Class EnvironmentHelper

    ''' <summary>
    ''' The SNTP server GetNetworkTime asks. It names this machine unless a caller sets another.
    ''' </summary>
    Public Shared Property NetworkTimeServer As String = "localhost"

    ''' <summary>
    ''' The user's documents folder.
    ''' </summary>
    Public Shared Function GetDoucmentsFolder() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    End Function

    Public Shared Function GetArchitectureInfo() As String
        Return If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit") & If(Environment.Is64BitProcess, " (64-bit process)", " (32-bit process)")
    End Function

    Public Shared Function GetOperatingSystemInfo() As String
        Return $"{Environment.OSVersion.VersionString} {GetArchitectureInfo()}, CLR {Environment.Version}"
    End Function

    ''' <summary>
    ''' The entry assembly's name, version and build date; with details also the machine, the
    ''' operating system and the working folder.
    ''' </summary>
    Public Shared Function GetDebugAppInfo(buildDate As Date, withDetails As Boolean) As String
        Dim app As Reflection.AssemblyName = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly()).GetName()
        Dim info As String = $"{app.Name} {app.Version} ({buildDate:yyyy-MM-dd})"
        If withDetails Then
            info &= $"{Environment.NewLine}{GetOperatingSystemInfo()}{Environment.NewLine}{Environment.MachineName}{Environment.NewLine}{Environment.CurrentDirectory}"
        End If
        Return info
    End Function

    ''' <summary>
    ''' The UTC time from an SNTP answer of NetworkTimeServer. When none comes within three
    ''' seconds, DateTime.MinValue.
    ''' </summary>
    Public Shared Function GetNetworkTime() As DateTime
        Try
            Dim request(47) As Byte
            request(0) = &H1B
            Using client As New UdpClient()
                client.Client.ReceiveTimeout = 3000
                client.Connect(NetworkTimeServer, 123)
                client.Send(request, request.Length)
                Dim remote As IPEndPoint = Nothing
                Dim answer As Byte() = client.Receive(remote)
                Dim seconds As ULong = BitConverter.ToUInt32BigEndian(answer, 40)
                Dim fraction As ULong = BitConverter.ToUInt32BigEndian(answer, 44)
                Return New DateTime(1900, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(seconds * 1000 + fraction * 1000 / &H100000000UL)
            End Using
        Catch ex As SocketException
            Return DateTime.MinValue
        End Try
    End Function
End Class
