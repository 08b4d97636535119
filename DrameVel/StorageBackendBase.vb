''' <summary>
''' Base for job storage. Subclasses supply opening, transactions and the job and log operations.
''' </summary>
Friend MustInherit Class StorageBackendBase

   Protected _versionText As String
   Protected _formatVersion As Integer

   Public MustOverride Function GetPosition() As Long
   Public MustOverride Sub Open()
   Public MustOverride Sub Close()
   Public MustOverride Sub Clear()
   Public MustOverride Sub ReadWriteSettings()
   Public MustOverride Sub Rollback()
   Public MustOverride Sub Initialize()
   Public MustOverride Sub Insert(job As JobContext)
   Public MustOverride Sub Update(job As JobContext)
   Public MustOverride Sub UpdateStatus(id As Long, status As JobStatus)
   Public MustOverride Sub Add(status As JobStatus)
   Public MustOverride Sub SetText(id As Long, text As String)
   Public MustOverride Sub SetNumber(id As Long, value As Integer)
   Public MustOverride Sub SetProgress(id As Long, value As Integer)
   Public MustOverride Sub DeleteRange(ids As List(Of Long))
   Public MustOverride Sub AddHistoryEntry(id As Long, parentId As Long, text As String, level As Integer, code As Integer)
   Public MustOverride Sub Delete(id As Long)
   Public MustOverride Function GetAll() As List(Of JobContext)
   Public MustOverride Function Find(id As Long) As JobContext
   Public MustOverride Function HasData() As Boolean

   Protected Sub New()
      ' The version text starts as the running application's assembly version until SetVersion
      ' replaces it.
      Me._versionText = My.Application.Info.Version.ToString()
      Me._formatVersion = 0
   End Sub

   Public Function GetTag() As String
      Return "Tag"
   End Function

   ''' <summary>
   ''' This always returns 1 and is independent of GetState and SetState.
   ''' </summary>
   Public Function GetSchemaVersion() As Integer
      Return 1
   End Function

   Public Function GetDescription() As String
      Return "Description"
   End Function

   Public Function GetVersion() As String
      Return Me._versionText
   End Function

   Public Sub SetVersion(version As String)
      Me._versionText = version
   End Sub

   ''' <summary>
   ''' GetState and SetState read and write _formatVersion, which starts at 0.
   ''' </summary>
   Public Function GetState() As Integer
      Return Me._formatVersion
   End Function

   Public Sub SetState(state As Integer)
      Me._formatVersion = state
   End Sub
End Class
