Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DrameVel.Profiles

Friend NotInheritable Class ProfileRecoveryOperation
   Inherits TreeListOperation

   Private devices As List(Of BrowserArtifactType)

   Sub New(ByVal devices As List(Of BrowserArtifactType))
      Me.devices = devices
   End Sub

   ''' <summary>
   ''' Only enables non-profile entries whose recovery type is listed. It never disables entries and
   ''' never touches profile nodes.
   ''' </summary>
   Public Overrides Sub Execute(ByVal e As DevExpress.XtraTreeList.Nodes.TreeListNode)
      Dim Entry = CType(e.TreeList.GetDataRecordByNode(e), DrameVel.Profiles.ProfileEntry)
      If Entry.EntryType <> EntryKind.Profile Then
         If devices.Contains(Entry.SourceRecoveryType) = True Then Entry.Enabled = True

      End If
   End Sub
End Class
