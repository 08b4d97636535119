' Stand-in for DevExpress WinForms (not served): tree list on a TreeView with a column header, cells and check boxes drawn per column; nodes from AppendNode or from a DataSource (ID/ParentID), walked by node operations.

Namespace XtraTreeList

    Public Enum ShowFilterPanelMode
        [Default] = 0
        Never
    End Enum

    Public Enum DrawFocusRectStyle
        None = 0
    End Enum

    Public Class GetStateImageEventArgs
        Inherits EventArgs

        Friend Sub New(node As Nodes.TreeListNode)
            Me.Node = node
            NodeImageIndex = node.StateImageIndex
        End Sub

        Public ReadOnly Property Node As Nodes.TreeListNode
        ''' <summary>The state image the node shows; a handler sets it.</summary>
        Public Property NodeImageIndex As Integer

    End Class

    Public Class CellValueChangedEventArgs
        Inherits EventArgs

        Friend Sub New(node As Nodes.TreeListNode, column As Columns.TreeListColumn, value As Object)
            Me.Node = node
            Me.Column = column
            Me.Value = value
        End Sub

        Public ReadOnly Property Node As Nodes.TreeListNode
        Public ReadOnly Property Column As Columns.TreeListColumn
        Public ReadOnly Property Value As Object

    End Class

    Public Class TreeListOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property PopulateServiceColumns As Boolean
    End Class

    Public Class TreeListOptionsView
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property ShowHorzLines As Boolean = True
        Public Property ShowIndentAsRowStyle As Boolean
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVertLines As Boolean = True
    End Class

    Public Class TreeListOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

    Public Class TreeListOptionsFilter
        Public Property ExpandNodesOnFiltering As Boolean
    End Class

    Public Class TreeListOptionsScrollAnnotations
        Public Property ShowFocusedRow As DefaultBoolean
    End Class

    ''' <summary>
    ''' A tree whose rows show one cell per visible column; the first cell follows the indent. Columns
    ''' without FixedWidth share the width left over. A column edited with a check editor shows a
    ''' check box that a click toggles, unless the tree or the column is read-only.
    ''' </summary>
    Public Class TreeList
        Inherits UserControl
        Implements ISupportInitialize

        Private Const KeyFieldName As String = "ID"
        Private Const ParentFieldName As String = "ParentID"

        Friend ReadOnly View As New TreeView() With {
            .Dock = DockStyle.Fill, .DrawMode = TreeViewDrawMode.OwnerDrawText, .FullRowSelect = True, .ShowLines = False,
            .HideSelection = False, .BorderStyle = System.Windows.Forms.BorderStyle.None}
        Private ReadOnly _header As New Panel() With {.Dock = DockStyle.Top, .Height = 22, .BackColor = SystemColors.Control}
        Private _dataSource As Object
        Private _stateImageList As Object

        Public Event GetStateImage(sender As Object, e As GetStateImageEventArgs)
        ''' <summary>Raised when a click changes a check cell.</summary>
        Public Event CellValueChanged(sender As Object, e As CellValueChangedEventArgs)

        Public Sub New()
            Nodes = New Nodes.TreeListNodes(Me, Nothing)
            NodesIterator = New Nodes.Operations.TreeListNodesIterator(Me)
            BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Controls.Add(View)
            Controls.Add(_header)
            AddHandler _header.Paint, AddressOf PaintHeader
            AddHandler View.DrawNode, AddressOf DrawNode
            AddHandler View.NodeMouseClick, AddressOf NodeMouseClick
            AddHandler View.Resize, Sub()
                                        _header.Invalidate()
                                        View.Invalidate()
                                    End Sub
        End Sub

        Public ReadOnly Property Columns As List(Of Columns.TreeListColumn) = New List(Of Columns.TreeListColumn)()
        Public ReadOnly Property Nodes As Nodes.TreeListNodes
        Public ReadOnly Property NodesIterator As Nodes.Operations.TreeListNodesIterator
        Public ReadOnly Property OptionsBehavior As TreeListOptionsBehavior = New TreeListOptionsBehavior()
        Public ReadOnly Property OptionsView As TreeListOptionsView = New TreeListOptionsView()
        Public ReadOnly Property OptionsSelection As TreeListOptionsSelection = New TreeListOptionsSelection()
        Public ReadOnly Property OptionsFilter As TreeListOptionsFilter = New TreeListOptionsFilter()
        Public ReadOnly Property OptionsScrollAnnotations As TreeListOptionsScrollAnnotations = New TreeListOptionsScrollAnnotations()
        Public ReadOnly Property RepositoryItems As List(Of RepositoryItem) = New List(Of RepositoryItem)()
        Public Property MenuManager As IDXMenuManager
        Public Property PreviewFieldName As String

        Public Property RowHeight As Integer
            Get
                Return View.ItemHeight
            End Get
            Set(value As Integer)
                View.ItemHeight = value
            End Set
        End Property

        Public Property ColumnPanelRowHeight As Integer
            Get
                Return _header.Height
            End Get
            Set(value As Integer)
                _header.Height = value
            End Set
        End Property

        ''' <summary>An ImageList here gives each node the image at its StateImageIndex; a vector collection only is held.</summary>
        Public Property StateImageList As Object
            Get
                Return _stateImageList
            End Get
            Set(value As Object)
                _stateImageList = value
                View.ImageList = TryCast(value, ImageList)
            End Set
        End Property

        ''' <summary>A list of records; a record whose ParentID is another record's ID becomes that record's child.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                Dim oldList = TryCast(_dataSource, IBindingList)
                If oldList IsNot Nothing Then RemoveHandler oldList.ListChanged, AddressOf DataSourceListChanged
                _dataSource = value
                Dim newList = TryCast(value, IBindingList)
                If newList IsNot Nothing Then AddHandler newList.ListChanged, AddressOf DataSourceListChanged
                PopulateFromDataSource()
            End Set
        End Property

        Public ReadOnly Property FocusedNode As Nodes.TreeListNode
            Get
                Return TryCast(View.SelectedNode?.Tag, Nodes.TreeListNode)
            End Get
        End Property

        Public Sub BeginUpdate()
            View.BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            View.EndUpdate()
            _header.Invalidate()
            View.Invalidate()
        End Sub

        Public Function AppendNode(nodeData As Object, parentNode As Nodes.TreeListNode) As Nodes.TreeListNode
            Dim node As New Nodes.TreeListNode(Me, parentNode, nodeData)
            If parentNode Is Nothing Then Nodes.Add(node) Else parentNode.Nodes.Add(node)
            Dim e As New GetStateImageEventArgs(node)
            RaiseEvent GetStateImage(Me, e)
            node.StateImageIndex = e.NodeImageIndex
            Return node
        End Function

        Public Sub ExpandAll()
            View.ExpandAll()
        End Sub

        Public Function GetNodeByVisibleIndex(visibleIndex As Integer) As Nodes.TreeListNode
            Dim current As TreeNode = If(View.Nodes.Count > 0, View.Nodes(0), Nothing)
            For i As Integer = 1 To visibleIndex
                current = current?.NextVisibleNode
            Next
            Return TryCast(current?.Tag, Nodes.TreeListNode)
        End Function

        Public Sub SetFocusedNode(node As Nodes.TreeListNode)
            View.SelectedNode = node?.View
        End Sub

        Public Function GetDataRecordByNode(node As Nodes.TreeListNode) As Object
            Return node?.Record
        End Function

        ''' <summary>The stand-in has no auto-filter row.</summary>
        Public Function IsAutoFilterNode(node As Nodes.TreeListNode) As Boolean
            Return False
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _header.Invalidate()
        End Sub

        Private Sub DataSourceListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then View.Invalidate() Else PopulateFromDataSource()
        End Sub

        Private Sub PopulateFromDataSource()
            Nodes.Clear()
            Dim records As List(Of Object) = RecordsOf(_dataSource)
            If records.Count = 0 Then Return
            Dim properties = TypeDescriptor.GetProperties(records(0))
            Dim sortColumn = Columns.FirstOrDefault(Function(c) c.SortOrder <> SortOrder.None)
            Dim sortProperty = If(sortColumn Is Nothing, Nothing, properties.Find(sortColumn.FieldName, False))
            If sortProperty IsNot Nothing Then
                records = records.OrderBy(Function(r) sortProperty.GetValue(r), Comparer(Of Object).Default).ToList()
                If sortColumn.SortOrder = SortOrder.Descending Then records.Reverse()
            End If
            Dim key = properties.Find(KeyFieldName, False)
            Dim parentKey = properties.Find(ParentFieldName, False)
            Dim byKey As New Dictionary(Of Object, Object)()
            If key IsNot Nothing AndAlso parentKey IsNot Nothing Then
                For Each record In records
                    Dim id = key.GetValue(record)
                    If id IsNot Nothing AndAlso Not byKey.ContainsKey(id) Then byKey.Add(id, record)
                Next
            End If
            Dim created As New Dictionary(Of Object, Nodes.TreeListNode)()
            Dim pending As New HashSet(Of Object)()
            Dim create As Func(Of Object, Nodes.TreeListNode) = Nothing
            create = Function(record As Object) As Nodes.TreeListNode
                         Dim node As Nodes.TreeListNode = Nothing
                         If created.TryGetValue(record, node) Then Return node
                         pending.Add(record)
                         Dim parent As Nodes.TreeListNode = Nothing
                         Dim parentRecord As Object = Nothing
                         Dim parentId = If(parentKey Is Nothing, Nothing, parentKey.GetValue(record))
                         If parentId IsNot Nothing AndAlso byKey.TryGetValue(parentId, parentRecord) AndAlso Not pending.Contains(parentRecord) Then
                             parent = create(parentRecord)
                         End If
                         node = AppendNode(record, parent)
                         created(record) = node
                         pending.Remove(record)
                         Return node
                     End Function
            For Each record In records
                create(record)
            Next
        End Sub

        Private Shared Function RecordsOf(source As Object) As List(Of Object)
            Dim listSource = TryCast(source, IListSource)
            If listSource IsNot Nothing Then source = listSource.GetList()
            Dim items = TryCast(source, IEnumerable)
            If items Is Nothing Then Return New List(Of Object)()
            Return items.Cast(Of Object)().ToList()
        End Function

        ''' <summary>The visible columns in order, each with its left edge and width.</summary>
        Private Function ColumnLayout() As List(Of (Column As Columns.TreeListColumn, Left As Integer, Width As Integer))
            Dim shown = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            Dim widths = shown.Select(Function(c) Math.Max(c.Width, c.MinWidth)).ToList()
            Dim flexible = Enumerable.Range(0, shown.Count).Where(Function(i) Not shown(i).OptionsColumn.FixedWidth).ToList()
            Dim flexibleTotal As Integer = flexible.Sum(Function(i) widths(i))
            Dim extra As Integer = View.ClientSize.Width - widths.Sum()
            If flexibleTotal > 0 Then
                Dim given As Integer = 0
                For Each i In flexible
                    Dim share As Integer = If(i = flexible.Last(), extra - given, CInt(CLng(extra) * widths(i) \ flexibleTotal))
                    given += share
                    widths(i) = Math.Max(Math.Max(shown(i).MinWidth, 10), widths(i) + share)
                Next
            End If
            Dim result As New List(Of (Column As Columns.TreeListColumn, Left As Integer, Width As Integer))()
            Dim left As Integer = 0
            For i As Integer = 0 To shown.Count - 1
                result.Add((shown(i), left, widths(i)))
                left += widths(i)
            Next
            Return result
        End Function

        Private Sub PaintHeader(sender As Object, e As PaintEventArgs)
            For Each cell In ColumnLayout()
                Dim bounds As New Rectangle(cell.Left, 0, cell.Width, _header.Height)
                TextRenderer.DrawText(e.Graphics, cell.Column.Caption, Font, Rectangle.Inflate(bounds, -4, 0), SystemColors.ControlText,
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                e.Graphics.DrawLine(SystemPens.ControlDark, bounds.Right - 1, 3, bounds.Right - 1, bounds.Bottom - 4)
            Next
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, _header.Height - 1, _header.Width, _header.Height - 1)
        End Sub

        Private Sub DrawNode(sender As Object, e As DrawTreeNodeEventArgs)
            Dim node = TryCast(e.Node?.Tag, Nodes.TreeListNode)
            If node Is Nothing OrElse e.Bounds.IsEmpty Then
                e.DrawDefault = True
                Return
            End If
            Dim selected As Boolean = (e.State And TreeNodeStates.Selected) <> 0
            Dim foreColor As Color = If(selected, SystemColors.HighlightText, View.ForeColor)
            Dim row As New Rectangle(e.Bounds.X, e.Bounds.Y, Math.Max(0, View.ClientSize.Width - e.Bounds.X), e.Bounds.Height)
            e.Graphics.FillRectangle(If(selected, SystemBrushes.Highlight, New SolidBrush(View.BackColor)), row)
            Dim first As Boolean = True
            For Each cell In ColumnLayout()
                Dim left As Integer = If(first, e.Bounds.X, cell.Left)
                Dim bounds As New Rectangle(left, e.Bounds.Y, Math.Max(0, cell.Left + cell.Width - left), e.Bounds.Height)
                DrawCell(e.Graphics, node, cell.Column, bounds, foreColor)
                If OptionsView.ShowVertLines Then e.Graphics.DrawLine(SystemPens.ControlLight, cell.Left + cell.Width - 1, bounds.Top, cell.Left + cell.Width - 1, bounds.Bottom - 1)
                first = False
            Next
            If OptionsView.ShowHorzLines Then e.Graphics.DrawLine(SystemPens.ControlLight, 0, e.Bounds.Bottom - 1, View.ClientSize.Width, e.Bounds.Bottom - 1)
        End Sub

        Private Shared Sub DrawCell(graphics As Graphics, node As Nodes.TreeListNode, column As Columns.TreeListColumn, bounds As Rectangle, foreColor As Color)
            Dim value As Object = node.GetValue(column)
            Dim checkEditor = TryCast(column.ColumnEdit, RepositoryItemCheckEdit)
            If checkEditor IsNot Nothing Then
                Dim box As New Rectangle(bounds.X + (bounds.Width - 13) \ 2, bounds.Y + (bounds.Height - 13) \ 2, 13, 13)
                If value Is Nothing AndAlso checkEditor.AllowGrayed Then
                    ControlPaint.DrawMixedCheckBox(graphics, box, ButtonState.Checked)
                Else
                    ControlPaint.DrawCheckBox(graphics, box, If(TypeOf value Is Boolean AndAlso CBool(value), ButtonState.Checked, ButtonState.Normal))
                End If
                Return
            End If
            Dim alignment As TextFormatFlags = If(column.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far, TextFormatFlags.Right, TextFormatFlags.Left)
            TextRenderer.DrawText(graphics, Convert.ToString(value), node.TreeList.View.Font, Rectangle.Inflate(bounds, -3, 0), foreColor,
                                  alignment Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        Private Sub NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
            Dim node = TryCast(e.Node?.Tag, Nodes.TreeListNode)
            If node Is Nothing OrElse e.Button <> MouseButtons.Left OrElse Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly Then Return
            For Each cell In ColumnLayout()
                If e.X < cell.Left OrElse e.X >= cell.Left + cell.Width Then Continue For
                If TypeOf cell.Column.ColumnEdit Is RepositoryItemCheckEdit AndAlso cell.Column.OptionsColumn.AllowEdit Then
                    Dim value = node.GetValue(cell.Column)
                    node.SetValue(cell.Column, Not (TypeOf value Is Boolean AndAlso CBool(value)))
                    RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(node, cell.Column, node.GetValue(cell.Column)))
                End If
                Return
            Next
        End Sub

    End Class

End Namespace

Namespace XtraTreeList.Columns

    Public Class TreeListOptionsColumn
        Public Property AllowSize As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property AllowEdit As Boolean = True
        Public Property AllowSort As Boolean = True
    End Class

    Public Class TreeListOptionsColumnFilter
        Public Property AllowFilter As Boolean = True
    End Class

    ''' <summary>A column showing the record property named FieldName, or the values set on the nodes.</summary>
    Public Class TreeListColumn

        Private _visibleIndex As Integer = -1

        Public Property Caption As String
        Public Property FieldName As String
        Public Property Name As String
        Public Property Visible As Boolean
        Public Property Width As Integer = 75
        Public Property MinWidth As Integer = 20
        Public Property SortOrder As SortOrder
        Public Property ColumnEdit As RepositoryItem
        Public ReadOnly Property OptionsColumn As TreeListOptionsColumn = New TreeListOptionsColumn()
        Public ReadOnly Property OptionsFilter As TreeListOptionsColumnFilter = New TreeListOptionsColumnFilter()
        Public ReadOnly Property AppearanceCell As AppearanceObject = New AppearanceObject()

        Public Property VisibleIndex As Integer
            Get
                Return _visibleIndex
            End Get
            Set(value As Integer)
                _visibleIndex = value
                Visible = value >= 0
            End Set
        End Property

    End Class

End Namespace

Namespace XtraTreeList.Nodes

    ''' <summary>Child nodes; adding or clearing them adds or clears the tree view's nodes too.</summary>
    Public Class TreeListNodes
        Inherits ObjectModel.Collection(Of TreeListNode)

        Private ReadOnly _tree As TreeList
        Private ReadOnly _parent As TreeListNode

        Friend Sub New(tree As TreeList, parent As TreeListNode)
            _tree = tree
            _parent = parent
        End Sub

        Private ReadOnly Property Views As TreeNodeCollection
            Get
                Return If(_parent Is Nothing, _tree.View.Nodes, _parent.View.Nodes)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As TreeListNode)
            MyBase.InsertItem(index, item)
            Views.Insert(index, item.View)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Views.RemoveAt(index)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            Views.Clear()
            MyBase.ClearItems()
        End Sub

    End Class

    ''' <summary>
    ''' A row of the tree. A value is read from and written to its record's property named by the
    ''' column's FieldName when the record has one; otherwise the node keeps the value itself.
    ''' </summary>
    Public Class TreeListNode

        Private ReadOnly _values As New Dictionary(Of Columns.TreeListColumn, Object)()
        Private _stateImageIndex As Integer = -1

        Friend ReadOnly View As New TreeNode()

        Friend Sub New(tree As TreeList, parent As TreeListNode, record As Object)
            TreeList = tree
            ParentNode = parent
            Me.Record = record
            Nodes = New TreeListNodes(tree, Me)
            View.Tag = Me
            UpdateText()
        End Sub

        Public ReadOnly Property TreeList As TreeList
        Public ReadOnly Property ParentNode As TreeListNode
        Public ReadOnly Property Nodes As TreeListNodes
        Friend ReadOnly Property Record As Object

        ''' <summary>The stand-in does not filter, so every node is visible.</summary>
        Public ReadOnly Property Visible As Boolean = True

        Public Property StateImageIndex As Integer
            Get
                Return _stateImageIndex
            End Get
            Set(value As Integer)
                _stateImageIndex = value
                View.ImageIndex = value
                View.SelectedImageIndex = value
            End Set
        End Property

        Public Function GetValue(column As Columns.TreeListColumn) As Object
            Dim field = FindField(column)
            If field IsNot Nothing Then Return field.GetValue(Record)
            Dim value As Object = Nothing
            If column IsNot Nothing Then _values.TryGetValue(column, value)
            Return value
        End Function

        Public Sub SetValue(column As Columns.TreeListColumn, value As Object)
            Dim field = FindField(column)
            If field IsNot Nothing AndAlso Not field.IsReadOnly Then
                field.SetValue(Record, value)
            Else
                _values(column) = value
            End If
            UpdateText()
            TreeList.View.Invalidate()
        End Sub

        Public Sub Expand(expandChildren As Boolean)
            If expandChildren Then View.ExpandAll() Else View.Expand()
        End Sub

        Public Sub Collapse(collapseChildren As Boolean)
            View.Collapse(Not collapseChildren)
        End Sub

        Private Function FindField(column As Columns.TreeListColumn) As PropertyDescriptor
            If Record Is Nothing OrElse column Is Nothing OrElse String.IsNullOrEmpty(column.FieldName) Then Return Nothing
            Return TypeDescriptor.GetProperties(Record).Find(column.FieldName, False)
        End Function

        ''' <summary>The tree view's own text is the first visible column's value.</summary>
        Private Sub UpdateText()
            Dim first = TreeList.Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).FirstOrDefault()
            View.Text = If(first Is Nothing, String.Empty, Convert.ToString(GetValue(first)))
        End Sub

    End Class

End Namespace

Namespace XtraTreeList.Nodes.Operations

    ''' <summary>Work done on each node a nodes iterator visits.</summary>
    Public MustInherit Class TreeListOperation

        Public Overridable Sub Execute(node As TreeListNode)
        End Sub

        Public Overridable Function NeedsVisitChildren(node As TreeListNode) As Boolean
            Return True
        End Function

        Public Overridable Sub FinalizeOperation()
        End Sub

    End Class

    ''' <summary>Visits the nodes depth-first, each node before its children, then finalizes the operation.</summary>
    Public Class TreeListNodesIterator

        Private ReadOnly _tree As TreeList

        Friend Sub New(tree As TreeList)
            _tree = tree
        End Sub

        Public Sub DoOperation(operation As TreeListOperation)
            For Each node In _tree.Nodes.ToList()
                Visit(node, operation)
            Next
            operation.FinalizeOperation()
        End Sub

        Private Shared Sub Visit(node As TreeListNode, operation As TreeListOperation)
            operation.Execute(node)
            If Not operation.NeedsVisitChildren(node) Then Return
            For Each child In node.Nodes.ToList()
                Visit(child, operation)
            Next
        End Sub

    End Class

End Namespace
