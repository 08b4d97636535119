' A DevExpress tree-list operation whose Execute runs for each visited node and remembers the
' first node whose ProfileEntry record has Enabled equal to True.
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DrameVel.Profiles

Friend NotInheritable Class FirstEnabledNodeFinder
    Inherits TreeListOperation

    Private _node As TreeListNode

    Public Function GetFirstEnabledNode() As TreeListNode
        Return _node
    End Function

    Public Overrides Sub Execute(node As TreeListNode)
        Dim enabled As Boolean? = DirectCast(node.TreeList.GetDataRecordByNode(node), ProfileEntry).Enabled
        ' Nodes with Enabled False or unset are never stored, and later True nodes do not replace
        ' the first one.
        If Not enabled.HasValue OrElse enabled.GetValueOrDefault() Then
            If _node Is Nothing AndAlso enabled.HasValue Then
                _node = node
            End If
        End If
    End Sub

End Class
