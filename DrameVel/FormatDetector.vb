''' <summary>
''' The detector LicenseResolver asks: installed when any of the installation checks finds its
''' component.
''' </summary>
Friend NotInheritable Class FormatDetector
    Inherits ReportBase

    Public Sub New()
        _report2 = New System.Text.StringBuilder()
        Mode = ModeKind.Pending
    End Sub

    Public Overrides Function IsInstalled() As Boolean
        For Each check As ReportBase In New ReportBase() {New RegistryInstallCheck(), New VirtualMachineDetector(), New CurrentUserValidator()}
            If check.IsInstalled() Then
                Mode = check.Mode
                Return True
            End If
        Next
        Mode = ModeKind.None
        Return False
    End Function

End Class
