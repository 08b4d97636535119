' Builds failure text from a source file's name (without its extension) and a section or partition
' name, using a two-placeholder format resource. LogAndReturn hands its success flag straight
' back, so a caller can wrap any check in it.
Imports System.IO

Friend NotInheritable Class ErrorReporter

    Public Shared Function LogAndReturn(ByVal isSuccess As Boolean, ByVal recoveredInfo As String, ByVal sectionName As String, ByVal fileOrigin As String) As Boolean

        'validation
        If GlobalFlag.GetFlag() AndAlso Not isSuccess Then
            Dim fileName As String = String.Format(StringResources2.GetString(-1982261937), Path.GetFileNameWithoutExtension(fileOrigin), sectionName)

            ' A non-empty recovered value selects the format that includes it. A null or empty one
            ' selects the shorter format.
            If Not String.IsNullOrEmpty(recoveredInfo) Then
                String.Format(StringResources2.GetString(-1982261889), fileName, recoveredInfo)
            Else
                String.Format(StringResources2.GetString(-1982262644), fileName)
            End If

        End If
        Return isSuccess

    End Function

    Friend Shared Sub LogFailure(ByVal ex As Exception, ByVal partitionName As String, ByVal fileOrigin As String)

        Dim sbErrorMessage As String = StringResources2.GetString(-1982261937)
        Dim arg As String = Path.GetFileNameWithoutExtension(fileOrigin)
        Dim arg2 As String = partitionName
        Dim sbExtraErrorMessage As String = String.Format(sbErrorMessage, arg, arg2)

    End Sub

End Class
