Friend NotInheritable Class FileSourceChecker
    '' Tests if the given source exists.
    '' -------------------------------------------------------
    '' <param name="path">The source file to test.</param>
    '' <returns>True if the source exists (a disk source must not be empty), false otherwise.</returns>

    Friend Shared Function IsExistingSource(path As String) As Boolean
        Try
            Dim id = RENLAVO.Utilities.DiscUtils.SourceIdentifier.GetSourceType(path)
            If id = RENLAVO.Sources.SourceType.DiskFile Then
                Using stream As New RENLAVO.Utilities.DiscUtils.DiskStream(path)
                    Return stream.Length > 0
                End Using
            Else
                Return IO.File.Exists(path)
            End If
        Catch
            Return False
        End Try
    End Function
End Class
