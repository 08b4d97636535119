Imports System.IO

''' <summary>
''' Keeps one GUID in a file whose name and folder are both derived from the assembly info, so each
''' assembly gets its own file.
''' </summary>
Friend NotInheritable Class GuidStore
    Private ReadOnly _assemblyInfo As AssemblyInfo = Nothing
    Private ReadOnly _filePath As String = String.Empty

    Public Sub New(info As AssemblyInfo)
        _assemblyInfo = info
        _filePath = GetFilePath(info)
    End Sub

    Public Function Exists() As Boolean
        Return File.Exists(_filePath)
    End Function

    ''' <summary>
    ''' An absent, unreadable or empty stored value never matches, even when the value passed in is
    ''' empty too.
    ''' </summary>
    Public Function IsMatch(value As String) As Boolean
        Dim result As Boolean
        Dim stored As String = LoadId()
        If String.IsNullOrEmpty(stored) Then
            result = False
        Else
            ' String.Equals is ordinal and case-sensitive, so the value must be in the same text
            ' format that LoadId produces.
            result = String.Equals(value, stored)
        End If
        Return result
    End Function

    Public Sub SaveId(value As String)
        If Not String.IsNullOrEmpty(value) Then
            ' Null or empty input is ignored, but text that is not a GUID makes the Guid
            ' constructor throw, and that exception leaves this method.
            Dim id As New Guid(value)
            If id <> Guid.Empty Then
                ' Stores the 16 raw GUID bytes, not text, so the file must be read back with the
                ' byte-array constructor.
                File.WriteAllBytes(_filePath, id.ToByteArray())
            End If
        End If
    End Sub

    Public Function LoadId() As String
        Dim result As String
        If Not Exists() Then
            result = String.Empty
        Else
            Try
                ' Any read or parse failure, such as a file that is not exactly 16 bytes, returns
                ' an empty string as if no ID were stored.
                Dim id As New Guid(File.ReadAllBytes(_filePath))
                result = id.ToString(StringResources2.GetString(-1982258470))
            Catch ex As Exception
                result = String.Empty
            End Try
        End If
        Return result
    End Function

    Public Sub Delete()
        If Exists() Then
            File.Delete(_filePath)
        End If
    End Sub

    Private Function GetFilePath(info As AssemblyInfo) As String
        ' The Guid constructor needs exactly 16 bytes, so the hash output must stay 16 bytes long
        ' or construction fails here.
        Dim fileName As String = New Guid(RENLAVO.Utilities.Cryptography.Hashing.HMACMD5(System.Text.Encoding.UTF8.GetBytes(info.GetGuid()))).ToString(StringResources2.GetString(-1982258470))
        Dim paths As New AppDataPaths(info)
        Dim folder As String = Path.Combine(paths.GetLocalDataPath(), paths.GetHashedDataPath())
        ' The folder is created when the object is built, so later writes do not fail because the
        ' directory is missing.
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        Return Path.Combine(folder, fileName)
    End Function
End Class
