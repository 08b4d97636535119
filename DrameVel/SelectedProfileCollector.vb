Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DrameVel.Profiles

''' <summary>
''' Called once per tree node. Adds the artifact type of each enabled Artifact entry to the caller's
''' list, without removing duplicates.
''' </summary>
Friend NotInheritable Class SelectedProfileCollector
    Inherits TreeListOperation

    Private _selected As List(Of BrowserArtifactType)

    Public Sub New(selected As List(Of BrowserArtifactType))
        _selected = selected
    End Sub

    Public Overrides Sub Execute(node As TreeListNode)
        ' DirectCast throws InvalidCastException if a node's record is not a ProfileEntry.
        Dim entry As ProfileEntry = DirectCast(node.TreeList.GetDataRecordByNode(node), ProfileEntry)
        If entry.EntryType = EntryKind.Artifact Then
            If entry.Enabled Then
                _selected.Add(entry.SourceRecoveryType)
            End If
        End If
    End Sub

End Class
