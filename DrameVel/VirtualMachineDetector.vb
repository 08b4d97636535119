Imports System.Management
Imports System.Text
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' The report starts in Warning mode with its heading line. IsInstalled lowers the mode to None
''' unless a match is found.
''' </summary>
Friend NotInheritable Class VirtualMachineDetector : Inherits ReportBase

    Public Sub New()
        _report2 = New StringBuilder()
        Mode = ModeKind.Warning
        _report2.AppendLine(StringResources2.GetString(-1982263093))
    End Sub

    Public Overrides Function IsInstalled() As Boolean
        Try
            Dim match As String = String.Empty
            Dim scope As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982263063), StringResources2.GetString(-1982330709))
            Dim query As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982263242), StringResources2.GetString(-1982330709))
            Dim searcher As New ManagementObjectSearcher(scope, query)
            Dim propertyValue As Object = Nothing
            Dim propertyName As String = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262885), StringResources2.GetString(-1982322940))

            ' Only the last returned object's property value is kept; earlier ones are
            ' overwritten.
            For Each item As ManagementObject In searcher.Get()
                propertyValue = item(propertyName)
            Next

            If propertyValue IsNot Nothing Then
                Dim text As String = CStr(propertyValue)
                match = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982262824), StringResources2.GetString(-1982317197))
                If text.Contains(match, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            End If

            Mode = ModeKind.None
        Catch ex As Exception
            Mode = ModeKind.None
            Return False
        End Try

        Return False
    End Function

End Class
