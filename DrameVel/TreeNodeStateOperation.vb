Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations

''' <summary>
''' Per-node traversal operation. Mode 1 enables matching entries, mode 2 sets a root's value from
''' its children, and any other mode does nothing.
''' </summary>
Friend NotInheritable Class TreeNodeStateOperation
    Inherits TreeListOperation

#Region " Construction and destruction "

    REM /// <summary>Inits the current object, creates proerty editing traversal operation.</summary>
    REM /// <param name="targetColumn">The tree column that should reflect the result of traversal operation.</param>
    REM /// <param name="recoveryValues">Selected recovery types.</param>
    REM /// <param name="nMode">The editing mode.</param>
    Public Sub New(ByVal targetColumn As TreeListColumn, ByVal recoveryValues As List(Of BrowserArtifactType), ByVal nMode As Integer)

        MyBase.New

        Me._nMode = nMode
        Me._targetColumn = targetColumn
        Me._RecoveryValues = recoveryValues

    End Sub

#End Region

#Region " Fields "

    REM /// <summary>Defines editing mode.</summary>
    Private _nMode As Integer

    REM /// <summary>Defines the result column.</summary>
    Private _targetColumn As TreeListColumn

    REM /// <summary>Defines values to check for.</summary>
    Private _RecoveryValues As List(Of BrowserArtifactType)

#End Region

    Public Overrides Sub Execute(ByVal node As TreeListNode)

        ' The node's data record must be a ProfileEntry; CType throws InvalidCastException for any
        ' other type.
        Dim entry As DrameVel.Profiles.ProfileEntry = CType(node.TreeList.GetDataRecordByNode(node), DrameVel.Profiles.ProfileEntry)

        REM // Edit profile entry
        Select Case Me._nMode

            ' Only ever sets Enabled to True, never clears it; entries with EntryType 0 are
            ' skipped.
            Case 1

                REM // Update profile entry
                If (entry.EntryType <> 0) AndAlso (Me._RecoveryValues.Any(Function(v) v = entry.SourceRecoveryType)) Then _
                    entry.Enabled = True

            Case 2

                REM // Nothing to do for profile entry, it still may have children
                If (node.ParentNode IsNot Nothing) Then Exit Sub

                REM // Analyze entire children list
                Dim CheckCount As Integer = 0
                Dim UnCheckCount As Integer = 0

                ' Reads the children's current column values, so they must be up to date before
                ' the root is visited.
                For Each ChildNode As TreeListNode In node.Nodes
                    ' Convert.ToBoolean returns False for Nothing, so a child with no value counts
                    ' as unchecked.
                    If System.Convert.ToBoolean(ChildNode.GetValue(Me._targetColumn)) Then
                        CheckCount += 1
                    Else
                        UnCheckCount += 1
                    End If
                Next

                ' A root without children has both counts at 0 and ends with Nothing, the same
                ' value as a mixed set of children.
                If (CheckCount > 0) AndAlso (UnCheckCount = 0) Then
                    REM // All children are enabled
                    node.SetValue(Me._targetColumn, True)
                ElseIf (UnCheckCount > 0) AndAlso (CheckCount = 0) Then
                    REM // All children are disabled
                    node.SetValue(Me._targetColumn, False)
                Else
                    REM // Some children are disabled, some are enabled
                    node.SetValue(Me._targetColumn, Nothing)
                End If

        End Select

    End Sub

End Class
