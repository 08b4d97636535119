Imports System.IO
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Determines which source provider should be used
''' to read various types of images, based on a file's
''' extension.
''' </summary>
Public NotInheritable Class SourceIdentifier

    ''' <summary>
    ''' Determines the type of source stream that should
    ''' be used to read <paramref name="filePath"/>, based
    ''' on the specified extension.
    ''' </summary>
    ''' <param name="filePath">File path to image root.</param>
    ''' <returns></returns>
    Public Shared Function GetSourceType(filePath As String) As SourceType

        'Determine whether it's a local drive first, then try for the extension.

        If filePath.StartsWith("\\.\") Then
            ' Paths in the "\\.\" device namespace are opened as raw disks without looking at any
            ' extension. A null filePath throws before this point.
            Return SourceType.DiskStream
        Else
            ' The extension is lowercased, so every case label must be lowercase and include the
            ' leading dot. A path with no extension gives an empty string and falls through to
            ' Unknown.
            Dim extension As String = Path.GetExtension(filePath).ToLowerInvariant

            Select Case extension
                    'Enum based methods

                Case ResourceStrings.GetString(-412212166), ResourceStrings.GetString(-412212179), ResourceStrings.GetString(-412212204), ResourceStrings.GetString(-412212194), ResourceStrings.GetString(-412212224), ResourceStrings.GetString(-412211979), ResourceStrings.GetString(-412211970), ResourceStrings.GetString(-412211998), ResourceStrings.GetString(-412212010), ResourceStrings.GetString(-412212027)
                    ' These ten keys are the same roots handled by
                    ' ExtensionHelper.GetFileExtension(Integer, String), so keep both lists in
                    ' step.
                    Return SourceType.SegmentedStream
                Case ResourceStrings.GetString(-412211203), ResourceStrings.GetString(-412211225), ResourceStrings.GetString(-412211224)
                    Return SourceType.SingleStream
                Case ResourceStrings.GetString(-412211235), ResourceStrings.GetString(-412211258)
                    Return SourceType.EvfStream
                Case ResourceStrings.GetString(-412211253)
                    Return SourceType.Ex01Stream
                Case ResourceStrings.GetString(-412211265)
                    Return SourceType.L01Stream
                Case ResourceStrings.GetString(-412211296)
                    Return SourceType.Lx01Stream
                Case ".ad1"
                    Return SourceType.Ad1Stream
                Case ResourceStrings.GetString(-412211303), ResourceStrings.GetString(-412211326), ResourceStrings.GetString(-412211593)
                    Return SourceType.AffStream

                    'Odd types (Tarball, ZIP)

                Case ".tar"
                    Return SourceType.TarStream
                Case ResourceStrings.GetString(-412211603)
                    Return SourceType.ZipStream

            End Select
        End If

        ' Select Case takes the first matching label, so a string listed in two cases resolves to
        ' the earlier one.
        Return SourceType.Unknown
    End Function

End Class
