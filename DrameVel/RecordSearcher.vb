Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class RecordSearcher

#Region " Properties "

    Private ReadOnly br As BinaryReader
    Private ReadOnly off As Long

    Private _enone As Boolean = True
    Private _tos As IO.Stream

#End Region

#Region " Ctor "

    Public Sub New(ByVal b As BinaryReader, ByVal o As Long)
        br = b
        off = o
        Ctor()
    End Sub

#End Region

#Region " Public Methods "

    Public Function GetIsValid() As Boolean
        Return Me._enone
    End Function

    Public Function GetStream() As IO.Stream
        Return Me._tos
    End Function

#End Region

#Region " Private Methods "

    Private Function GetSearchLength() As Long
        ' Ensure a data block isn't somehow longer than 41.94 MB.
        Dim l = br.BaseStream.Length - off
        ' 41943040 bytes is 40 × 1024 × 1024. A 100 MB image read from offset 10 MB is searched
        ' only up to offset 50 MB.
        If l > 41943040 Then l = 41943040

        Return l
    End Function

    Private Sub Ctor()
        ' some blocks with contents of variable length have padding bytes at the end
        ' to properly seek to the end of the block, we carefully walk through the whole block looking for the next header immediately following the current one
        ' this isn't bulletproof but should catch almost all cases

        ' limit search to 41.94 MB
        Dim l = GetSearchLength()

        Dim seoff As Long = 0
        _tos = New SubStream(br.BaseStream, off, l)
        ' leaveOpen is True, so disposing this reader in the Finally leaves _tos usable for the
        ' caller.
        Dim sbr = New BinaryReader(_tos, New System.Text.UTF8Encoding, True)
        Try
            ' find first header hit after reading the current header
            Dim blockfinder = New RENLAVO.Utilities.AdvancedStreamSearcher(HistoryArtifactFilter.GetCachedRegex(), sbr.BaseStream)
            Dim s As Boolean
            Do Until s

                If Not blockfinder.Find() Then
                    ' no hits at all
                    s = True
                    Continue Do
                End If
                Dim hits = blockfinder.Hits

                ' With no hits this pass, the loop calls Find again rather than stopping.
                If hits.Count <= 0 Then Continue Do

                Dim i As Integer
                ' Hits before StartIndex are not examined on this pass.
                For i = blockfinder.StartIndex To hits.Count - 1
                    Dim hit = hits(i)

                    Dim bli = New BinaryHeaderRecord(hit)
                    bli.ReadFrom(sbr)
                    ' A hit is accepted only when both its header and its value list read as
                    ' valid. A single regex match is not enough.
                    If Not bli.GetIsValid() Then Continue For

                    Dim blk = New SizedValueListReader(bli)
                    blk.ReadFrom(sbr)
                    If Not blk.IsValid() Then Continue For

                    ' found the end - the next header encountered (that we are sure of)
                    seoff = bli.GetTotalLength() + bli.GetBytesRead()
                    s = True
                    Exit For

                Next

            Loop
        Finally
            sbr.Dispose()
        End Try

        ' if we didn't stop on a variable length field at the end of the block, we found something like padding
        ' adjust the stream to the new length so that there's no padding to confuse later reads
        If (seoff > 0) Then
            _enone = True
            ' With no confirmed next header, seoff stays 0 and the stream keeps the full capped
            ' search length.
            _tos.SetLength(seoff)
            _tos.Seek(0, SeekOrigin.Begin)
        End If

    End Sub

#End Region

End Class
