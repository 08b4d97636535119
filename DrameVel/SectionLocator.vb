' Finds up to two consecutive sections in a stream by searching for a marker pattern, then reading
' each section's header and the checksum that follows it. A payload is kept only when its checksum
' matches, the first in _primaryBuffer and the second in _secondaryBuffer; a buffer that finds no
' section or a bad checksum keeps its previous value. The second search starts at the end position
' the first header reports, so it only begins after a first section was found.
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class SectionLocator
    Inherits BlockReaderBase

    Public Sub New(reader As BinaryReader, offset As Long, isEncrypted As Boolean)
        _reader = reader
        _offset = offset
        _isEncrypted = isEncrypted
    End Sub

    Public Overrides Sub Read()
        ' Moves the stream to the start offset before searching, since the header and checksum
        ' reads go through the same reader.
        _reader.BaseStream.Seek(_offset, SeekOrigin.Begin)
        LocateSections(_reader)
    End Sub

    Private Sub LocateSections(reader As BinaryReader)
        ' Searches at most 5242880 bytes (5 MiB) from the offset, reading 131072-byte (128 KiB)
        ' buffers with an overlap of 7 bytes.
        Dim searcher As New StreamSearcher(reader.BaseStream, _offset, 5242880L) With {.BufferLength = 131072, .Overlap = 7}
        Dim foundPosition As Long = searcher.FindPattern(StringResources2.GetString(-1982323766))
        Dim nextChecksum As ModuleChecksumReader
        Dim header As SectionHeader2
        Dim checksum As ModuleChecksumReader
        Dim position As Long = foundPosition

        ' FindPattern returns -1 when the marker is not found, which skips both sections.
        If position <> -1L Then
            header = New SectionHeader2(position, _isEncrypted)
            header.ReadFrom(reader)
            checksum = New ModuleChecksumReader(header)
            checksum.ReadFrom(reader)

            If checksum.ChecksumMatches() Then
                _primaryBuffer = checksum.GetPayload()
            End If

            ' Starting at the first header's end position keeps the first marker from being found
            ' again.
            Dim nextSearcher As New StreamSearcher(reader.BaseStream, header.GetEndPosition(), 5242880L)
            Dim nextPosition As Long = nextSearcher.FindPattern(StringResources2.GetString(-1982323766))

            If nextPosition <> -1L Then
                Dim nextHeader As New SectionHeader2(nextPosition, _isEncrypted)
                nextHeader.ReadFrom(reader)
                nextChecksum = New ModuleChecksumReader(nextHeader)
                nextChecksum.ReadFrom(reader)

                ' The second section must also pass HasValidLength, a check the first section does
                ' not get.
                If nextChecksum.ChecksumMatches() AndAlso nextChecksum.HasValidLength() Then
                    _secondaryBuffer = nextChecksum.GetPayload()
                End If
            End If
        End If
    End Sub
End Class
