Namespace My

''' <summary>
''' Exposes the shared default settings instance as My.Settings.
''' </summary>
<HideModuleName()>
<DebuggerNonUserCode()>
Friend Module MySettingsModule

  <System.ComponentModel.Design.HelpKeyword("My.Settings")>
  Friend ReadOnly Property Settings As My.MySettings
    Get
      Return My.MySettings.Default
    End Get
  End Property

End Module

End Namespace
