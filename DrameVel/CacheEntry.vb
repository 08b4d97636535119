Imports System.IO
Imports RENLAVO.Utilities.Shell
Imports Serilog

''' <summary>
''' Record metadata read from a shell item list, then a flagged text record, then a signed file
''' header unless the entry is hidden. A failed read never throws out of a constructor. It sets the
''' locked flag, and any fields already read keep their values.
''' </summary>
Friend NotInheritable Class CacheEntry
    Implements IRecordMetadata

    Public Sub New()
        MyBase.New
        ' No stream is read here. The hidden flag only matters to ReadFrom, where it skips the
        ' signed file header and payload.
        Me._isHidden = True
    End Sub

    ''' <summary>
    ''' A null stream is the only error that escapes this constructor. Any other error is logged and
    ''' marks the entry locked. The file name is kept as the mime type and the byte count as the
    ''' size.
    ''' </summary>
    Public Sub New(ByVal stream As Stream, ByVal fileName As String, ByVal totalBytesUsed As Long)
        MyBase.New
        If stream Is Nothing Then
            Throw New ArgumentNullException(StringResources2.GetString(-1982289973))
        End If
        Me._mimeType = fileName
        Me._size = totalBytesUsed
        Try
            ' Disposing this BinaryReader also closes the stream that was passed in, so the caller
            ' cannot use that stream afterwards.
            Using br As New BinaryReader(stream)
                ' Reading always starts at the beginning of the stream, whatever its current
                ' position is.
                br.BaseStream.Seek(0L, SeekOrigin.Begin)
                Me.ReadFrom(br)
            End Using
        Catch ex As Exception
            Log.Error(ex, StringResources2.GetString(-1982289980), fileName)
            Me._isLocked = True
        End Try
    End Sub

    ''' <summary>
    ''' Reads from a reader that other code shares, starting at the given offset. The reader is not
    ''' disposed here. Hidden is set before reading, so this path never reads a payload. A null
    ''' reader fails inside the Try block and only locks the entry.
    ''' </summary>
    Public Sub New(
        ByVal br As BinaryReader, ByVal startOffset As Long)
        MyBase.New()
        Try
            Me._isHidden = True
            ' The size field holds the start offset here, not a byte count.
            Me._size = startOffset
            br.BaseStream.Seek(startOffset, SeekOrigin.Begin)
            ReadFrom(br)
        Catch ex As Exception
            Log.Error(ex, StringResources2.GetString(-1982290163), startOffset)
            Me._isLocked = True
        End Try
    End Sub

#Region " Properties "

    Private _isLocked As Boolean

    Public Function IsLocked() As Boolean Implements IRecordMetadata.IsLocked
        Return Me._isLocked
    End Function

    Private _isHidden As Boolean

    Public Function IsHidden() As Boolean Implements IRecordMetadata.IsHidden
        Return _isHidden
    End Function

    Private _createdAt As DateTime

    Public Function GetCreatedAt() As DateTime _
    Implements IRecordMetadata.GetCreatedAt
        Return Me._createdAt
    End Function

    Public Sub SetCreatedAt(ByVal value As DateTime) _
    Implements IRecordMetadata.SetCreatedAt
        Me._createdAt = value
    End Sub

    Private _attributes As FileAttributes

    Public Function GetAttributes() As FileAttributes _
    Implements IRecordMetadata.GetAttributes
        Return Me._attributes
    End Function

    Public Sub SetAttributes(ByVal value As FileAttributes) _
    Implements IRecordMetadata.SetAttributes
        Me._attributes = value
    End Sub

    Private _identifier As Guid

    Public Function GetIdentifier() As Guid _
    Implements IRecordMetadata.GetIdentifier
        Return Me._identifier
    End Function

    Public Sub SetIdentifier(ByVal value As Guid) _
    Implements IRecordMetadata.SetIdentifier
        Me._identifier = value
    End Sub

    Private _revision As Integer

    Public Function GetRevision() As Integer _
    Implements IRecordMetadata.GetRevision
        Return Me._revision
    End Function

    Public Sub SetRevision(ByVal value As Integer) _
    Implements IRecordMetadata.SetRevision
        Me._revision = value
    End Sub

    Private _modifiedAt As DateTime

    Public Function GetModifiedAt() As DateTime _
    Implements IRecordMetadata.GetModifiedAt
        Return Me._modifiedAt
    End Function

    Public Sub SetModifiedAt(ByVal value As DateTime) _
    Implements IRecordMetadata.SetModifiedAt
        Me._modifiedAt = value
    End Sub

    Private _title As String = String.Empty

    Public Function GetTitle() As String _
    Implements IRecordMetadata.GetTitle
        Return Me._title
    End Function

    Public Sub SetTitle(ByVal value As String) _
    Implements IRecordMetadata.SetTitle
        Me._title = value
    End Sub

    Private _flags As Byte

    Public Function GetFlags() As Byte _
    Implements IRecordMetadata.GetFlags
        Return Me._flags
    End Function

    Public Sub SetFlags(ByVal value As Byte) _
    Implements IRecordMetadata.SetFlags
        Me._flags = value
    End Sub

    Private _owner As String = String.Empty

    Public Function GetOwner() As String _
    Implements IRecordMetadata.GetOwner
        Return Me._owner
    End Function

    Public Sub SetOwner(ByVal value As String) _
    Implements IRecordMetadata.SetOwner
        Me._owner = value
    End Sub

    Private _accessedAt As DateTime

    Public Function GetAccessedAt() As DateTime _
    Implements IRecordMetadata.GetAccessedAt
        Return Me._accessedAt
    End Function

    Public Sub SetAccessedAt(ByVal value As DateTime) _
    Implements IRecordMetadata.SetAccessedAt
        Me._accessedAt = value
    End Sub

    Private _path As String = String.Empty

    Public Function GetPath() As String _
    Implements IRecordMetadata.GetPath
        Return Me._path
    End Function

    Public Sub SetPath(ByVal value As String) _
    Implements IRecordMetadata.SetPath
        Me._path = value
    End Sub

    Private _text As String = String.Empty

    Public Function GetText() As String _
    Implements IRecordMetadata.GetNotes
        Return Me._text
    End Function

    Public Sub SetText(ByVal value As String) _
    Implements IRecordMetadata.SetNotes
        Me._text = value
    End Sub

    Private _checksum As String = String.Empty

    Public Function GetChecksum() As String _
    Implements IRecordMetadata.GetChecksum
        Return Me._checksum
    End Function

    Public Sub SetChecksum(ByVal value As String) _
    Implements IRecordMetadata.SetChecksum
        Me._checksum = value
    End Sub

    Private _mimeType As String = String.Empty

    Public Function GetMimeType() As String _
    Implements IRecordMetadata.GetMimeType
        Return Me._mimeType
    End Function

    Public Sub SetMimeType(ByVal value As String) _
    Implements IRecordMetadata.SetMimeType
        Me._mimeType = value
    End Sub

    Private _size As Long

    Public Function GetSize() As Long _
    Implements IRecordMetadata.GetSize
        Return Me._size
    End Function

    Public Sub SetSize(ByVal value As Long) _
    Implements IRecordMetadata.SetSize
        Me._size = value
    End Sub

    Private _payload As Byte()

    Public Function GetPayload() As Byte() Implements IRecordMetadata.GetPayload
        Return Me._payload
    End Function

    Public Sub SetPayload(ByVal value As Byte()) Implements IRecordMetadata.SetPayload
        Me._payload = value
    End Sub

#End Region

    ''' <summary>
    ''' An empty owner gives fixed text. An empty mime type gives the owner alone. Otherwise the
    ''' result is the mime type, a separator and the owner.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String
        If String.IsNullOrEmpty(GetOwner()) Then
            result = StringResources2.GetString(-1982290104)
        ElseIf String.IsNullOrEmpty(GetMimeType()) Then
            result = GetOwner()
        Else
            result = GetMimeType() & StringResources2.GetString(-1982290106) & GetOwner()
        End If
        Return result
    End Function

    ''' <summary>
    ''' The three parts are read back to back from the current position, so their order must stay
    ''' the same. Each early return sets locked and leaves the reader partway through the record.
    ''' </summary>
    Private Sub ReadFrom(ByVal br As BinaryReader)
        ' The leading UInt16 goes to the ItemIDList constructor before its items are read.
        Dim idList As New ItemIDList(br.ReadUInt16())
        idList.ReadFrom(br)
        Dim record As FlaggedTextRecord
        ' A list needs a nonzero length and at least two items. Otherwise nothing is copied and
        ' the entry is locked.
        If idList.Length > 0 AndAlso idList.Items.Count > 1 Then
            Dim itemReader As New ItemIDListReader()
            itemReader.ReadFromIDList(idList.Items)
            ' Every value is copied before the text record is read, so a later failure still
            ' leaves them set on a locked entry.
            SetCreatedAt(itemReader.Accessed)
            SetAttributes(itemReader.Attributes)
            SetIdentifier(itemReader.ClsId)
            SetRevision(itemReader.CodePage)
            SetModifiedAt(itemReader.Created)
            SetTitle(itemReader.Description)
            SetFlags(itemReader.FolderId)
            SetOwner(itemReader.FullPath)
            SetAccessedAt(itemReader.LastModified)
            SetPath(itemReader.NetworkType)
        Else
            Me._isLocked = True
            Return
        End If

        record = New FlaggedTextRecord()
        record.ReadFrom(br)
        If record.GetFailed() Then
            Me._isLocked = True
            Return
        End If
        SetText(record.GetText())

        ' Only entries that are not hidden carry a signed file header after the text.
        If Not Me._isHidden Then
            Dim header As New SignedFileHeader()
            header.ReadFrom(br)
            ' A compressed header locks the entry, and its payload is not stored.
            If header.GetIsCompressed() Then
                Me._isLocked = True
                Return
            End If
            Me._payload = header.GetPayload()
        End If
    End Sub
End Class
