''' <summary>
''' Defines two contracts for recorded items: one holds case, evidence and note text as read-write
''' properties, and the other exposes a record's metadata through paired get and set methods for
''' times, identity, revision, attributes, owner, path, content type, size, checksum and payload
''' bytes.
''' </summary>
Interface ICaseRecord
    Property CaseReference As String
    Property EvidenceReference As String
    Property Notes As String
End Interface

Interface IRecordMetadata
    ''' <summary>
    ''' Only these two queries lack a matching setter, so each implementer decides how locked and
    ''' hidden state is worked out.
    ''' </summary>
    Function IsLocked() As Boolean
    Function IsHidden() As Boolean
    Function GetCreatedAt() As Date
    Sub SetCreatedAt(value As Date)
    Function GetAttributes() As IO.FileAttributes
    Sub SetAttributes(value As IO.FileAttributes)
    Function GetIdentifier() As Guid
    Sub SetIdentifier(value As Guid)
    Function GetRevision() As Integer
    Sub SetRevision(value As Integer)
    Function GetModifiedAt() As Date
    Sub SetModifiedAt(value As Date)
    Function GetTitle() As String
    Sub SetTitle(value As String)
    Function GetFlags() As Byte
    Sub SetFlags(value As Byte)
    Function GetOwner() As String
    Sub SetOwner(value As String)
    Function GetAccessedAt() As Date
    Sub SetAccessedAt(value As Date)
    Function GetPath() As String
    Sub SetPath(value As String)
    Function GetNotes() As String
    Sub SetNotes(value As String)
    Function GetMimeType() As String
    Sub SetMimeType(value As String)
    Function GetSize() As Long
    Sub SetSize(value As Long)
    Function GetChecksum() As String
    Sub SetChecksum(value As String)
    Function GetPayload() As Byte()
    Sub SetPayload(value As Byte())
End Interface
