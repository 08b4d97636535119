' Reads a fixed header and a table of variable-length entries from one region of a stream, and
' exposes the decoded values through getters. The constructor seeks two bytes past streamStart and
' reads a 16-bit offset that locates the entry area. AnalyzeContent then reads an Int64, a UInt32,
' an Int16 and a FILETIME date in sequence, and builds an EntryList over the entry area. Entries
' with Row 256 and 258 are read as Unicode text and 257 as bytes. Any exception in this chain is
' caught and reported through SetEnabled(True).
Imports System.IO
Imports RENLAVO.Utilities

Friend NotInheritable Class LegacyVersionInfoReader
    Inherits FieldReaderBase

    Private m_ydsStream As BinaryReader
    Private m_streamStart As Int64
    Private m_streamLength As Int64
    Private mv_contentStart As Int64
    Private mv_contentLength As Int64
    Private mv_dataLength As Int64
    Private mv_itemIdent As UInt32
    Private mv_itemVersion As Int16
    Private mv_lastChunkDate As Date
    Private mv_itemName As String = String.Empty
    Private mv_mimeType As Byte() = Nothing
    Private mv_itemPath As String = String.Empty

    Public Sub New(stream As BinaryReader, streamStart As Int64, streamLength As Int64)
        Try
            m_ydsStream = stream
            m_streamStart = streamStart
            m_streamLength = streamLength
            ' Worked example: with streamStart 1000, the Int16 at 1002 to 1003 reading 40 gives
            ' mv_contentStart 1040, and header reading continues at 1004.
            m_ydsStream.BaseStream.Seek(streamStart + 2, SeekOrigin.Begin)
            mv_contentStart = stream.ReadInt16 + streamStart
            mv_contentLength = m_ydsStream.BaseStream.Length
            AnalyzeContent()
        Catch
            Me.SetEnabled(True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first Int64 of the header.
    ''' </summary>
    Public Function GetHeaderId() As Int64
        Return mv_dataLength
    End Function

    Public Function GetChecksum() As UInt32
        Return mv_itemIdent
    End Function

    Public Function GetFlags() As Int16
        Return mv_itemVersion
    End Function

    Public Function GetDateStamp() As Date
        Return mv_lastChunkDate
    End Function

    Public Function GetCompanyName() As String
        Return mv_itemName
    End Function

    Public Function GetResourceData() As Byte()
        Return mv_mimeType
    End Function

    Public Function GetCopyright() As String
        Return mv_itemPath
    End Function

    Private Sub AnalyzeContent()
        ' These reads depend on the position left by the constructor's Int16 read and consume
        ' 8+4+2+8 = 22 bytes in this exact order; reordering them shifts every value.
        mv_dataLength = m_ydsStream.ReadInt64
        mv_itemIdent = m_ydsStream.ReadUInt32
        mv_itemVersion = m_ydsStream.ReadInt16
        mv_lastChunkDate = DateConverter.FromFiletime(m_ydsStream.ReadInt64)

        Dim c As New EntryList(Me.m_ydsStream, Me.mv_contentStart, 258, Me.m_streamLength, 32768)
        c.ReadEntries()
        ' If the entry table cannot be read fully, the record is flagged through SetEnabled(True),
        ' and the name, byte and path fields keep their empty defaults.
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
                    ' Each entry's Column is an offset from mv_contentStart. For example, Column
                    ' 12 with mv_contentStart 1040 seeks to 1052 before reading the length that
                    ' GetEntryLength gives for that entry.
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    mv_itemName = ReadUnicodeText(m_ydsStream, xLengthOfName)
                Case 257
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    ' Row 257 holds raw bytes rather than text, and its length is narrowed to
                    ' Integer for ReadOptionalBytes.
                    mv_mimeType = ReadOptionalBytes(m_ydsStream, CInt(xLengthOfName))
                Case 258
                    m_ydsStream.BaseStream.Seek(mv_contentStart + xChunk.Column, SeekOrigin.Begin)
                    Dim xLengthOfName As Int64 = c.GetEntryLength(ii)
                    mv_itemPath = ReadUnicodeText(m_ydsStream, xLengthOfName)
                Case Else
                    ' Unknown Chunk Id in this kind of record is skipped
            End Select
        Next
    End Sub

End Class
