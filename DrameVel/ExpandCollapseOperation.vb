Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DrameVel.Profiles

Friend NotInheritable Class ExpandCollapseOperation
    Inherits TreeListOperation

    ''' <summary>
    ''' Only provider entries are changed; other nodes keep their state. A group expands only when
    ''' its children are partly enabled: some Enabled False, some Enabled True.
    ''' </summary>
    Public Overrides Sub Execute(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        If CType(node.TreeList.GetDataRecordByNode(node), ProfileEntry).EntryType = EntryKind.Group Then

            If DontExpand(node) Then
                node.Collapse(False)
            Else
                If IsAnySubNodeEnabled(node) Then
                    '' auto expand the node if any sub node is enabled

                    node.Expand(False)
                Else
                    node.Collapse(False)
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' True when at least one child has Enabled True. A node without children gives False.
    ''' </summary>
    Private Function IsAnySubNodeEnabled(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean

        For Each currentNode As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
            Dim nodeIsEnabled As Boolean? = CType(node.TreeList.GetDataRecordByNode(currentNode), ProfileEntry).Enabled

            If nodeIsEnabled.HasValue AndAlso nodeIsEnabled.Value = True Then
                Return True
            End If
        Next

        ''no sub node is enabled
        Return False
    End Function

    ''' <summary>
    ''' True when no child has Enabled False. A child whose Enabled has no value does not count as
    ''' disabled, and no children gives True.
    ''' </summary>
    Private Function DontExpand(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean

        Dim allNodesAreEnabled As Boolean = True


        For Each currentNode As DevExpress.XtraTreeList.Nodes.TreeListNode In node.Nodes
            Dim nodeIsEnabled As Boolean? = CType(node.TreeList.GetDataRecordByNode(currentNode), ProfileEntry).Enabled

            If nodeIsEnabled.HasValue AndAlso nodeIsEnabled.Value = False Then
                allNodesAreEnabled = False
                Return allNodesAreEnabled
            End If
        Next

        Return allNodesAreEnabled
    End Function

End Class
