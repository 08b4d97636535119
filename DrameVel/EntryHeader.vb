''' <summary>
''' Header data of an archive entry.
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class EntryHeader

#Region "Fields"

    ''' <summary>
    ''' Plain storage with no checks: numbers start at zero, the name and path at Nothing, and the
    ''' date at DateTime's default.
    ''' </summary>
    Private m_EntryId As UInteger
    Private m_EntryLength As UInteger
    Private m_EntryName As String
    Private m_EntryDate As DateTime
    Private m_EntryChecksum As UInteger
    Private m_EntryPath As String
    ''' <summary>
    ''' The constructor sets this to an empty list, so it is Nothing only if SetEntryBlocks is later
    ''' given Nothing.
    ''' </summary>
    Private m_EntryBlocks As List(Of ModuleTimestamp)
    Private m_EntryFlags As UShort

#End Region

#Region "Construction"

    Public Sub New()
        SetEntryBlocks(New List(Of ModuleTimestamp))
    End Sub

#End Region

#Region "Methods"

    Public Function GetEntryId() As UInteger
        Return m_EntryId
    End Function

    Public Sub SetEntryId(value As UInteger)
        m_EntryId = value
    End Sub

    Public Function GetEntryLength() As UInteger
        Return m_EntryLength
    End Function

    Public Sub SetEntryLength(value As UInteger)
        m_EntryLength = value
    End Sub

    Public Function GetEntryName() As String
        Return m_EntryName
    End Function

    Public Sub SetEntryName(value As String)
        m_EntryName = value
    End Sub

    Public Function GetEntryDate() As DateTime
        Return m_EntryDate
    End Function

    Public Sub SetEntryDate(value As DateTime)
        m_EntryDate = value
    End Sub

    Public Function GetEntryChecksum() As UInteger
        Return m_EntryChecksum
    End Function

    Public Sub SetEntryChecksum(value As UInteger)
        m_EntryChecksum = value
    End Sub

    Public Function GetEntryPath() As String
        Return m_EntryPath
    End Function

    Public Sub SetEntryPath(value As String)
        m_EntryPath = value
    End Sub

    ''' <summary>
    ''' Returns the held list itself, so items a caller adds or removes change this header.
    ''' </summary>
    Public Function GetEntryBlocks() As List(Of ModuleTimestamp)
        Return m_EntryBlocks
    End Function

    ''' <summary>
    ''' Stores the given reference as it is; the list is not copied.
    ''' </summary>
    Public Sub SetEntryBlocks(value As List(Of ModuleTimestamp))
        m_EntryBlocks = value
    End Sub

    Public Function GetEntryFlags() As UShort
        Return m_EntryFlags
    End Function

    ''' <summary>
    ''' The flags are kept as the raw 16-bit value; no bits are interpreted here.
    ''' </summary>
    Public Sub SetEntryFlags(value As UShort)
        m_EntryFlags = value
    End Sub

#End Region

End Class
