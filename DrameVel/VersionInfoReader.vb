' Reads a fixed header and a table of variable-length entries from one region of a stream, using
' the same offset scheme as LegacyVersionInfoReader. After the 16-bit offset at streamStart+2,
' AnalyzeContent reads an Int64, two UInt32 values, a FILETIME date and another Int64. It then
' walks an EntryList where Row 256 and 257 are Unicode text and 258 is bytes. Compared with the
' legacy reader, the header is wider and the rows for text and bytes differ. Any exception during
' construction is reported through SetEnabled(True).
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class VersionInfoReader
    Inherits FieldReaderBase

    Private m_ydsStream As BinaryReader
    Private m_streamStart As Int64
    Private m_streamLength As Int64
    Private mv_contentStart As Int64
    Private mv_contentLength As Int64
    Private mv_dataLength As Int64
    Private mv_itemIdent As UInt32
    Private mv_itemVersion As UInt32
    Private mv_lastChunkDate As Date
    Private mv_itemSize As Int64
    Private mv_itemName As String = String.Empty
    Private mv_itemPath As String = String.Empty
    Private mv_mimeType As Byte() = Nothing

    Public Sub New(stream As BinaryReader, streamStart As Int64, streamLength As Int64)
        Try
            m_ydsStream = stream
            m_streamStart = streamStart
            m_streamLength = streamLength
            m_ydsStream.BaseStream.Seek(streamStart + 2, SeekOrigin.Begin)
            ' Worked example: with streamStart 0 and a stored Int16 of 64, entries are addressed
            ' from byte 64, while header reading continues at byte 4.
            mv_contentStart = stream.ReadInt16 + streamStart
            mv_contentLength = m_ydsStream.BaseStream.Length
            AnalyzeContent()
        Catch
            Me.SetEnabled(True)
        End Try
    End Sub

    Public Function GetSignature() As Int64
        Return mv_dataLength
    End Function

    Public Function GetMajorVersion() As UInt32
        Return mv_itemIdent
    End Function

    Public Function GetMinorVersion() As UInt32
        Return mv_itemVersion
    End Function

    Public Function GetFileTime() As Date
        Return mv_lastChunkDate
    End Function

    Public Function GetFileSize() As Int64
        Return mv_itemSize
    End Function

    Public Function GetProductName() As String
        Return mv_itemName
    End Function

    Public Function GetFileDescription() As String
        Return mv_itemPath
    End Function

    Public Function GetIconData() As Byte()
        Return mv_mimeType
    End Function

    Private Sub AnalyzeContent()
        ' The header is 8+4+4+8+8 = 32 bytes read in this order. It is 10 bytes wider than the
        ' legacy header because the second value is a UInt32 instead of an Int16 and an extra
        ' Int64 follows the date.
        mv_dataLength = m_ydsStream.ReadInt64
        mv_itemIdent = m_ydsStream.ReadUInt32
        mv_itemVersion = m_ydsStream.ReadUInt32
        mv_lastChunkDate = DateConverter.FromFiletime(m_ydsStream.ReadInt64)
        mv_itemSize = m_ydsStream.ReadInt64

        Dim c As New EntryList(Me.m_ydsStream, Me.mv_contentStart, 258, Me.m_streamLength, 32768)
        c.ReadEntries()
        ' If the entry table cannot be read fully, the text and byte fields keep their defaults
        ' and the reader is flagged.
        If c.CanReadMore() = False Then
            Me.SetEnabled(True)
            Return
        End If

        Dim xChunk As ColumnPair
        ' Walk through all Chunks and check Id

        For ii As Integer = 0 To c.Count - 1
            xChunk = c(ii)
            Select Case xChunk.Row
                Case 256
                    ' The entry's Column is added to mv_contentStart to get an absolute position,
                    ' and the length comes from GetEntryLength for the same index.
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    mv_itemName = ReadUnicodeText(m_ydsStream, xLengthOfName)
                Case 257
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    ' In this layout Row 257 is text that GetFileDescription returns; in
                    ' LegacyVersionInfoReader the same row is read as bytes.
                    mv_itemPath = ReadUnicodeText(m_ydsStream, xLengthOfName)
                Case 258
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    ' The Int64 length is narrowed to Integer for ReadOptionalBytes.
                    mv_mimeType = ReadOptionalBytes(m_ydsStream, CInt(xLengthOfName))
                Case Else
                    ' Unknown Chunk Id in this kind of record is skipped
            End Select
        Next
    End Sub

End Class
