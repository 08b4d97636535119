Imports System.IO
Imports RENLAVO.Utilities

''' <summary>
''' Reads one entry of a Container_N table of the WebCache ESE database. The offset given lies 20
''' bytes into the record, at the CacheId column. The 17 fixed columns are EntryId, ContainerId,
''' CacheId, UrlHash, SecureDirectory, FileSize, Type, Flags, AccessCount, then SyncTime,
''' CreationTime, ExpiryTime, ModifiedTime, AccessedTime and PostCheckTime as FILETIMEs, SyncCount
''' and ExemptionDelta; the tagged columns 256 to 263 are Url, Filename, FileExtension,
''' RequestHeaders, ResponseHeaders, RedirectUrl, Group and ExtraData.
''' </summary>
Friend NotInheritable Class ImageHeaderReader
    Inherits FieldReaderBase

    Private Const RecordOffset As Long = 20L

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _start As Long
    Private ReadOnly _end As Long
    Private _tagStart As Long
    Private _entryId As Long
    Private _containerId As Long
    Private _cacheId As Long
    Private _urlHash As Long
    Private _secureDirectory As Integer
    Private _fileSize As Long
    Private _type As Integer
    Private _flags As Integer
    Private _accessCount As Integer
    Private _syncTime As DateTime
    Private _creationTime As DateTime
    Private _expiryTime As DateTime
    Private _modifiedTime As DateTime
    Private _accessedTime As DateTime
    Private _postCheckTime As DateTime
    Private _syncCount As Integer
    Private _exemptionDelta As Integer
    Private _url As String = String.Empty
    Private _fileName As String = String.Empty
    Private _fileExtension As String = String.Empty
    Private _requestHeaders As Byte() = Nothing
    Private _responseHeaders As Byte() = Nothing
    Private _redirectUrl As String = String.Empty
    Private _group As Byte() = Nothing
    Private _extraData As Byte() = Nothing

    Public Sub New(reader As BinaryReader, offset As Long, maxOffset As Long)
        Try
            _reader = reader
            _start = offset - RecordOffset
            _end = maxOffset
            ' Byte start+2 holds the start of the variable data, relative to the record start.
            _reader.BaseStream.Seek(_start + 2L, SeekOrigin.Begin)
            _tagStart = _reader.ReadInt16() + _start
            ReadFields()
        Catch ex As Exception
            SetEnabled(True)
        End Try
    End Sub

    Public Function GetSizeOfCode() As Long
        Return _entryId
    End Function

    Public Function GetSizeOfData() As Long
        Return _containerId
    End Function

    Public Function GetAddressOfEntry() As Long
        Return _cacheId
    End Function

    Public Function GetImageBase() As Long
        Return _urlHash
    End Function

    Public Function GetField04() As Integer
        Return _secureDirectory
    End Function

    Public Function GetField05() As Long
        Return _fileSize
    End Function

    Public Function GetField06() As Integer
        Return _type
    End Function

    Public Function GetField07() As Integer
        Return _flags
    End Function

    Public Function GetField08() As Integer
        Return _accessCount
    End Function

    Public Function GetField09() As DateTime
        Return _syncTime
    End Function

    Public Function GetField10() As DateTime
        Return _creationTime
    End Function

    Public Function GetField11() As DateTime
        Return _expiryTime
    End Function

    Public Function GetField12() As DateTime
        Return _modifiedTime
    End Function

    Public Function GetField13() As DateTime
        Return _accessedTime
    End Function

    Public Function GetField14() As DateTime
        Return _postCheckTime
    End Function

    Public Function GetField15() As Integer
        Return _syncCount
    End Function

    Public Function GetField16() As Integer
        Return _exemptionDelta
    End Function

    Public Function GetField17() As String
        Return _url
    End Function

    Public Function GetField18() As String
        Return _fileName
    End Function

    Public Function GetField19() As String
        Return _fileExtension
    End Function

    Public Function GetField20() As Byte()
        Return _requestHeaders
    End Function

    Public Function GetField21() As Byte()
        Return _responseHeaders
    End Function

    Public Function GetField22() As String
        Return _redirectUrl
    End Function

    Public Function GetField23() As Byte()
        Return _group
    End Function

    Public Function GetField24() As Byte()
        Return _extraData
    End Function

    ''' <summary>
    ''' The fixed columns follow the 4-byte header in this order; the tagged ones are found through
    ''' an EntryList.
    ''' </summary>
    Private Sub ReadFields()
        _entryId = _reader.ReadInt64()
        _containerId = _reader.ReadInt64()
        _cacheId = _reader.ReadInt64()
        _urlHash = _reader.ReadInt64()
        _secureDirectory = _reader.ReadInt32()
        _fileSize = _reader.ReadInt64()
        _type = _reader.ReadInt32()
        _flags = _reader.ReadInt32()
        _accessCount = _reader.ReadInt32()
        _syncTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _creationTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _expiryTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _modifiedTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _accessedTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _postCheckTime = DateConverter.FromFiletime(_reader.ReadInt64())
        _syncCount = _reader.ReadInt32()
        _exemptionDelta = _reader.ReadInt32()

        Dim entries As New EntryList(_reader, _tagStart, 263, _end, 32768)
        entries.ReadEntries()
        If Not entries.CanReadMore() Then
            SetEnabled(True)
            Return
        End If
        For index As Integer = 0 To entries.Count - 1
            Dim pair As ColumnPair = entries(index)
            _reader.BaseStream.Seek(_tagStart + pair.Column, SeekOrigin.Begin)
            Dim length As Long = entries.GetEntryLength(index)
            Select Case pair.Row
                Case 256
                    _url = ReadUnicodeText(_reader, length)
                Case 257
                    _fileName = ReadUnicodeText(_reader, length)
                Case 258
                    _fileExtension = ReadUnicodeText(_reader, length)
                Case 259
                    _requestHeaders = ReadOptionalBytes(_reader, CInt(length))
                Case 260
                    _responseHeaders = ReadOptionalBytes(_reader, CInt(length))
                Case 261
                    _redirectUrl = ReadUnicodeText(_reader, length)
                Case 262
                    _group = ReadOptionalBytes(_reader, CInt(length))
                Case 263
                    _extraData = ReadOptionalBytes(_reader, CInt(length))
            End Select
        Next
    End Sub

End Class
