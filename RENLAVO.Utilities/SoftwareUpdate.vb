Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection

''' <summary>
''' Compares the calling assembly's version with a four-line version file fetched from the web
''' server.
''' </summary>
Public Class SoftwareUpdate
    Private _availableVersion As Version
    Private ReadOnly _currentVersion As Version
    Private _downloadUrl As String
    Private ReadOnly _productName As String
    Private response As String
    Private _hash As String
    Private _releaseDate As Date

    ''' <summary>
    ''' Create a new instance of the <see cref="SoftwareUpdate"/>.
    ''' </summary>
    ''' <param name="callingAssembly">The assembly whose version and file name are checked.</param>
    Sub New(ByVal callingAssembly As Assembly)
        _downloadUrl = String.Empty
        _productName = String.Empty
        response = String.Empty
        _hash = String.Empty
        _currentVersion = callingAssembly.GetName().Version
        ' The product name is the assembly file name without its extension, so "Tool.exe" asks
        ' the server for "Tool.txt".
        _productName = Path.GetFileNameWithoutExtension(callingAssembly.Location)
        _availableVersion = New Version()
    End Sub

    ''' <summary>
    ''' The address of the version file; {0} is the product name. A setting of the program points
    ''' it at the server it uses.
    ''' </summary>
    Public Shared Property UpdateUrl As String = "https://ccleaner.ru/version/{0}.txt"

    ''' <summary>
    ''' Gets the current installed version of software.
    ''' </summary>
    Public ReadOnly Property CurrentVersion() As Version
        Get
            Return _currentVersion
        End Get
    End Property

    ''' <summary>
    ''' Gets the Url address for download new software.
    ''' </summary>
    Public ReadOnly Property DownloadUrl() As String
        Get
            Return _downloadUrl
        End Get
    End Property

    ''' <summary>
    ''' Gets the updated version of software.
    ''' </summary>
    Public ReadOnly Property AvailableVersion() As Version
        Get
            Return _availableVersion
        End Get
    End Property

    ''' <summary>
    ''' Gets the product name of Update
    ''' </summary>
    Public ReadOnly Property ProductName() As String
        Get
            Return _productName
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the response from Software's website is empty or not.
    ''' </summary>
    Public ReadOnly Property IsEmptyResponse() As Boolean
        Get
            Return String.IsNullOrEmpty(response)
        End Get
    End Property

    Public ReadOnly Property Hash() As String
        Get
            Return _hash
        End Get
    End Property

    Public ReadOnly Property ReleaseDate() As Date
        Get
            Return _releaseDate
        End Get
    End Property

    ''' <summary>
    ''' Checks the information of Software update on the server.
    ''' </summary>
    Public Function IsUpdateAvailable() As Boolean
        Return CheckForUpdate() AndAlso _availableVersion.CompareTo(_currentVersion) > 0
    End Function

    Public Overrides Function ToString() As String
        Return _availableVersion.ToString()
    End Function

    ''' <summary>
    ''' Any network or parse failure returns False rather than throwing. The raw reply is kept
    ''' in response for IsEmptyResponse.
    ''' </summary>
    Private Function CheckForUpdate() As Boolean
        Try
            Dim url As String = String.Format(UpdateUrl, _productName)
            Using client As WebClient = New WebClient()
                response = client.DownloadString(url)
                Return If(ParseUpdateInformation(response), True, False)
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Function ParseUpdateInformation(ByVal text As String) As Boolean
        If String.IsNullOrEmpty(response) Then
            Return False
        End If

        Try
            Dim cultureInfo As CultureInfo = CultureInfo.InvariantCulture
            ' Lines must be separated by Environment.NewLine, which is CR LF on Windows. A
            ' file using LF alone splits into one fragment and is rejected. Blank lines are
            ' dropped before counting.
            Dim fragments As String() = text.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
            If Not fragments.Count() = 4 Then
                Return False
            End If

            ' Expected order is version, release date as yyyy-MM-dd, hash, then download URL.
            ' A malformed version throws and is reported as False before any field is changed.
            _availableVersion = New Version(fragments(0))
            ' The result is not checked. An unparsable date leaves ReleaseDate at
            ' DateTime.MinValue, and the hash and URL are still taken.
            DateTime.TryParseExact(fragments(1), "yyyy-MM-dd", cultureInfo, DateTimeStyles.None, _releaseDate)
            _hash = fragments(2)
            _downloadUrl = fragments(3)
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
