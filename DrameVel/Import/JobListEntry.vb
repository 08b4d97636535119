' Describes one job in an import list: a case reference, an evidence reference, notes, a priority,
' a status and a long identifier exposed as Address. Alongside the status it keeps a cached
' message text. The constructor and the Status setter both refresh that text through
' JobStatusText.GetStatusMessage. As a result, StatusValue matches Status only while every status
' change goes through the property.
Namespace Import

    Friend Class JobListEntry
        Implements IAddressable

        Private _caseReference As String
        Private _evidenceReference As String
        Private _notes As String
        Private _priority As Integer
        Private _status As JobStatus
        Private _statusValue As String
        ''' <summary>
        ''' Backs Address. The constructor's urn parameter is stored here, and no separate address
        ''' field exists.
        ''' </summary>
        Private _urn As Long

        Public Sub New(urn As Long, caseRef As String, evidenceRef As String, jobNotes As String, initialStatus As JobStatus,
                       jobPriority As Integer)
            _urn = urn
            _caseReference = caseRef
            _evidenceReference = evidenceRef
            _notes = jobNotes
            _status = initialStatus
            ' The message is computed at construction, so StatusValue is filled before any Status
            ' assignment.
            _statusValue = JobStatusText.GetStatusMessage(initialStatus)
            _priority = jobPriority
        End Sub

        Public Property CaseReference As String Implements ICaseRecord.CaseReference
            Get
                Return _caseReference
            End Get
            Set(value As String)
                _caseReference = value
            End Set
        End Property

        Public Property EvidenceReference As String Implements ICaseRecord.EvidenceReference
            Get
                Return _evidenceReference
            End Get
            Set(value As String)
                _evidenceReference = value
            End Set
        End Property

        Public Property Notes As String Implements ICaseRecord.Notes
            Get
                Return _notes
            End Get
            Set(value As String)
                _notes = value
            End Set
        End Property

        Public Property Priority As Integer Implements IAddressable.Priority
            Get
                Return _priority
            End Get
            Set(value As Integer)
                _priority = value
            End Set
        End Property

        Public Property Status As JobStatus Implements IStatusReporter.Status
            Get
                Return _status
            End Get
            Set(value As JobStatus)
                _status = value
                ' The cached text is recomputed on every set. Writing _status directly would leave
                ' StatusValue showing the old message.
                _statusValue = JobStatusText.GetStatusMessage(_status)
            End Set
        End Property

        ''' <summary>
        ''' This property is read-only and is not recomputed on read. Its text changes only when
        ''' Status is assigned.
        ''' </summary>
        Public ReadOnly Property StatusValue As String
            Get
                Return _statusValue
            End Get
        End Property

        ''' <summary>
        ''' Reads and writes the same field the constructor fills from urn. Changing Address
        ''' therefore changes the job's identifier.
        ''' </summary>
        Public Property Address As Long Implements IAddressable.Address
            Get
                Return _urn
            End Get
            Set(value As Long)
                _urn = value
            End Set
        End Property

    End Class

End Namespace
