Imports System.IO

Namespace DiscUtils

''' <summary>
''' Helper class to identify the type of source to open.
''' </summary>
Public NotInheritable Class SourceIdentifier

    ''' <summary>
    ''' Gets an identifier indicating the type of source for the specified file path.
    ''' </summary>
    ''' <param name="filePath">Specifies the file path to get the source type for.</param>
    ''' <returns>Returns the identified type of source for the specified file path.</returns>
    Public Shared Function GetSourceType(ByVal filePath As String) As SourceType

        ' Device paths are recognised before any extension check. filePath must not be Nothing.
        If filePath.StartsWith("\\.\") Then
            Return SourceType.DiskStream
        End If

        ' The extension is lowercased, so each label is compared against the lowercase form.
        Dim strExtension As String = IO.Path.GetExtension(filePath).ToLowerInvariant()

        Select Case strExtension
            Case ".000", ".001", ".e00", ".s00", ".s01"
                Return SourceType.SegmentedStream
            ' ".0000" is treated as a single file, unlike ".000", which is split.
            Case ".0000", ".dd", ".img"
                Return SourceType.SingleStream
            ' An E01 set is read through its sections (EvfStream opens the later segments itself);
            ' joined raw, its compressed chunks and headers would be read as data.
            Case ".e01", ".evf", ".evd"
                Return SourceType.EvfStream
            Case ".ex01"
                Return SourceType.Ex01Stream
            Case ".l01"
                Return SourceType.L01Stream
            Case ".lx01"
                Return SourceType.Lx01Stream
            Case ".ad1"
                Return SourceType.Ad01Stream
            Case ".tar"
                Return SourceType.TarStream
            Case ".7z"
                Return SourceType.ZipStream
            Case Else
                Return SourceType.Unknown
        End Select

    End Function

End Class

End Namespace
