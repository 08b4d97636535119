Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DrameVel.Profiles

Friend NotInheritable Class ProfileEnableOperation
    Inherits TreeListOperation

    Private ReadOnly _kind As BrowserFileKind

    Public Sub New(kind As BrowserFileKind)
        _kind = kind
    End Sub

    Public Overrides Sub Execute(node As TreeListNode)
        Dim entry As ProfileEntry = DirectCast(node.TreeList.GetDataRecordByNode(node), ProfileEntry)

        If entry.EntryType = EntryKind.Profile Then
            ' Enables only profile entries whose Platform includes every flag in _kind. It never
            ' disables, and other entry types are left untouched.
            If (entry.Platform And _kind) = _kind Then
                entry.Enabled = True
            End If
        End If
    End Sub

End Class
