Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Decides whether a component is installed by reading registry values under HKLM into a local
''' report. It then checks one key directly and searches the report for two strings.
''' </summary>
Friend NotInheritable Class RegistryInstallCheck
  Inherits ReportBase

  Public Sub New()
    _report2 = New StringBuilder()
    ' Mode starts as Pending. It becomes None only when every check fails or anything throws; a
    ' True result leaves it Pending.
    Mode = ModeKind.Pending
    _report2.AppendLine(StringResources2.GetString(-1982262541))
  End Sub

  Public Overrides Function IsInstalled() As Boolean
    Try
      Dim report As New StringBuilder()
      Dim key As RegistryKey = Nothing
      Dim keyPath As String = String.Empty
      Dim valueName As String = String.Empty
      Dim searchText As String = String.Empty
      ' This value name is read from the first three keys. The fourth key reads three different
      ' value names.
      valueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982261728), StringResources2.GetString(-1982322940))
      keyPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982261663), StringResources2.GetString(-1982317197))
      ' The key is opened read-only. OpenSubKey returns Nothing when the key does not exist.
      key = Registry.LocalMachine.OpenSubKey(keyPath, False)
      AppendRegistryString(key, valueName, report)
      keyPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982261486), StringResources2.GetString(-1982330807))
      key = Registry.LocalMachine.OpenSubKey(keyPath, False)
      AppendRegistryString(key, valueName, report)
      keyPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262137), StringResources2.GetString(-1982317197))
      key = Registry.LocalMachine.OpenSubKey(keyPath, False)
      AppendRegistryString(key, valueName, report)
      keyPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262232), StringResources2.GetString(-1982317996))
      key = Registry.LocalMachine.OpenSubKey(keyPath, False)
      valueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262767), StringResources2.GetString(-1982330807))
      AppendRegistryString(key, valueName, report)
      valueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262718), StringResources2.GetString(-1982322940))
      AppendRegistryString(key, valueName, report)
      valueName = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262345), StringResources2.GetString(-1982322940))
      AppendRegistryString(key, valueName, report)
      keyPath = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262504), StringResources2.GetString(-1982330709))
      key = Registry.LocalMachine.OpenSubKey(keyPath, False)
      ' A positive direct key check returns True before either text search runs.
      If AppendKeyInfo(key) Then
        Return True
      End If
      searchText = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262451), StringResources2.GetString(-1982330807))
      ' The search runs over the local report, not over _report2.
      If ContainsText(report, searchText) Then
        Return True
      End If
      searchText = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982263158), StringResources2.GetString(-1982322940))
      If ContainsText(report, searchText) Then
        Return True
      End If
      Mode = ModeKind.None
    Catch ex As Exception
      ' Any exception counts as not installed.
      Mode = ModeKind.None
      Return False
    End Try
    Return False
  End Function
End Class
