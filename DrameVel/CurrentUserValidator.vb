''' <summary>
''' A user-specific report that starts its text with one resource line, and whose IsInstalled
''' returns True only when the process's user name equals, ignoring case, a name decrypted from two
''' resource strings.
''' </summary>
Friend NotInheritable Class CurrentUserValidator
    Inherits ReportBase

    Public Sub New()
        MyBase._report2 = New System.Text.StringBuilder

        MyBase.Mode = ModeKind.UserSpecific

        MyBase._report2.AppendLine(StringResources2.GetString(-1982257836))
    End Sub

    Public Overrides Function IsInstalled() As Boolean
        Dim userName As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982257815), StringResources2.GetString(-1982317996))

        Return Environment.UserName.Equals(userName, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
