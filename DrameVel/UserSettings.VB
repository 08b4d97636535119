Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Configuration

Friend NotInheritable Class UserSettings
    Inherits RENLAVO.Utilities.Patterns.SingletonBase(Of UserSettings)


    Private ReadOnly _xmlCfg As XmlConfig
    Private _searchIsActive As Boolean = True
    Private _searchshowMode As Integer = 512
    Private _searchPath As String = EnvironmentHelper.GetDoucmentsFolder
    Private _searchPathMode As Integer = 0
    Private _searchShowIDX As String = EnvironmentHelper.GetDoucmentsFolder
    Private _searchStartTextIDX As String = EnvironmentHelper.GetDoucmentsFolder
    Private _searchAnyWhereIDX As String = EnvironmentHelper.GetDoucmentsFolder
    Private _searchPatternIDX As String = EnvironmentHelper.GetDoucmentsFolder
    Private _searchMax As BuildMode = BuildMode.Standard
    Private _showBackupInfos As Boolean = True
    Private _VersionsInfo As String = StringResources2.GetString(-1982328686)

    Private Sub New()
        _xmlCfg = New XmlConfig
        Load()
    End Sub

    Public Function GetEnabled() As Boolean
        Return _searchIsActive
    End Function

    Public Sub SetEnabled(isActivated As Boolean)
        _searchIsActive = isActivated
        _xmlCfg.SetValue(StringResources2.GetString(-1982328704), _searchIsActive)
    End Sub

    Public Function GetBufferSize() As Integer
        Return _searchshowMode
    End Function

    Public Sub SetBufferSize(showmode As Integer)
        _searchshowMode = showmode
        _xmlCfg.SetValue(StringResources2.GetString(-1982328670), _searchshowMode)
    End Sub

    Public Function GetOutputFolder() As String
        Return _searchPath
    End Function

    Public Sub SetOutputFolder(path As String)
        _searchPath = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328630), _searchPath)
    End Sub

    Public Function GetRetryCount() As Integer
        Return _searchPathMode
    End Function

    Public Sub SetRetryCount(pathmode As Integer)
        _searchPathMode = pathmode
        _xmlCfg.SetValue(StringResources2.GetString(-1982328578), _searchPathMode)
    End Sub

    Public Function GetLogFolder() As String
        Return _searchShowIDX
    End Function

    Public Sub SetLogFolder(path As String)
        _searchShowIDX = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328605), _searchShowIDX)
    End Sub

    Public Function GetCacheFolder() As String
        Return _searchStartTextIDX
    End Function

    Public Sub SetCacheFolder(path As String)
        _searchStartTextIDX = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328821), _searchStartTextIDX)
    End Sub

    Public Function GetExportFolder() As String
        Return _searchAnyWhereIDX
    End Function

    Public Sub SetExportFolder(path As String)
        _searchAnyWhereIDX = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328781), _searchAnyWhereIDX)
    End Sub

    Public Function GetTempFolder() As String
        Return _searchPatternIDX
    End Function

    Public Sub SetTempFolder(path As String)
        _searchPatternIDX = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328744), _searchPatternIDX)
    End Sub


    Public Function GetMode() As BuildMode
        Return _searchMax
    End Function

    Public Sub SetMode(max As BuildMode)
        _searchMax = max
        _xmlCfg.SetValue(StringResources2.GetString(-1982328764), CInt(_searchMax))
    End Sub

    Public Function GetAutoSave() As Boolean
        Return _showBackupInfos
    End Function

    Public Sub SetAutoSave(show As Boolean)
        _showBackupInfos = show
        _xmlCfg.SetValue(StringResources2.GetString(-1982328715), _showBackupInfos)
    End Sub

    Public Function GetProfileName() As String
        Return _VersionsInfo
    End Function

    Public Sub SetProfileName(path As String)
        _VersionsInfo = path
        _xmlCfg.SetValue(StringResources2.GetString(-1982328439), _VersionsInfo)

    End Sub

    Private Sub Load()
        _searchIsActive = _xmlCfg.GetBoolean(StringResources2.GetString(-1982328704), _searchIsActive)
        _searchshowMode = _xmlCfg.GetInt32(StringResources2.GetString(-1982328670), _searchshowMode)
        _searchPath = _xmlCfg.GetString(StringResources2.GetString(-1982328630), _searchPath)

        _searchPathMode = _xmlCfg.GetInt32(StringResources2.GetString(-1982328578), _searchPathMode)
        _searchShowIDX = _xmlCfg.GetString(StringResources2.GetString(-1982328605), _searchShowIDX)
        _searchStartTextIDX = _xmlCfg.GetString(StringResources2.GetString(-1982328821), _searchStartTextIDX)
        _searchAnyWhereIDX = _xmlCfg.GetString(StringResources2.GetString(-1982328781), _searchAnyWhereIDX)
        _searchPatternIDX = _xmlCfg.GetString(StringResources2.GetString(-1982328744), _searchPatternIDX)

        _searchMax = CType(_xmlCfg.GetInt32(StringResources2.GetString(-1982328764), CInt(_searchMax)), BuildMode)
        _showBackupInfos = _xmlCfg.GetBoolean(StringResources2.GetString(-1982328715), _showBackupInfos)
        _VersionsInfo = _xmlCfg.GetString(StringResources2.GetString(-1982328439), _VersionsInfo)
    End Sub
End Class
