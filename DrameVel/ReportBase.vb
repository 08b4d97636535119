Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Base of the installation checks: each subclass decides IsInstalled and keeps a text report of
''' what it read in _report2, with Mode telling how its result is to be taken.
''' </summary>
Friend MustInherit Class ReportBase

    Friend Enum ModeKind
        None
        Pending
        UserSpecific
        Warning
    End Enum

    Protected _report2 As StringBuilder

    Public Property Mode As ModeKind

    Public MustOverride Function IsInstalled() As Boolean

    ''' <summary>Appends the named string value of the key to the report when both exist.</summary>
    Protected Sub AppendRegistryString(key As RegistryKey, valueName As String, report As StringBuilder)
        If key Is Nothing Then Return
        Dim value As Object = key.GetValue(valueName)
        If value IsNot Nothing Then report.AppendLine(value.ToString())
    End Sub

    ''' <summary>Returns True when the key exists, after adding its name to the report.</summary>
    Protected Function AppendKeyInfo(key As RegistryKey) As Boolean
        If key Is Nothing Then Return False
        _report2.AppendLine(key.Name)
        Return True
    End Function

    Protected Function ContainsText(report As StringBuilder, text As String) As Boolean
        Return RENLAVO.Utilities.Extensions.StringExtension.Contains(report.ToString(), text, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
