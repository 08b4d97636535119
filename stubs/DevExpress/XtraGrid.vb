' Stand-in for DevExpress WinForms (not served): grid control and grid view on DataGridView; rows from the DataSource, columns by FieldName, row handles as row indexes; XLSX export written with System.IO.Compression.

Namespace XtraGrid.Columns

    Public Enum ColumnFilterPopupMode
        Excel = 0
    End Enum

    ''' <summary>A column showing the DataSource property named FieldName.</summary>
    Public Class GridColumn

        Private _visibleIndex As Integer = -1

        Public Property FieldName As String
        Public Property Caption As String
        Public Property Width As Integer = 75
        Public Property Visible As Boolean
        Public Property ColumnEdit As RepositoryItem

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

Namespace XtraGrid.Views.Base

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None = 0
    End Enum

    Public Class GridHitInfo

        Friend Sub New(inRow As Boolean, rowHandle As Integer)
            Me.InRow = inRow
            Me.RowHandle = rowHandle
        End Sub

        Public ReadOnly Property InRow As Boolean
        Public ReadOnly Property RowHandle As Integer

    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs

        Friend Sub New(hitInfo As GridHitInfo, point As Point)
            Me.HitInfo = hitInfo
            Me.Point = point
        End Sub

        Public ReadOnly Property HitInfo As GridHitInfo

        ''' <summary>Where the menu was asked for, in grid control coordinates.</summary>
        Public ReadOnly Property Point As Point

    End Class

    Public Class CustomRowCellEditEventArgs
        Inherits EventArgs

        Friend Sub New(column As XtraGrid.Columns.GridColumn, cellValue As Object, repositoryItem As RepositoryItem)
            Me.Column = column
            Me.CellValue = cellValue
            Me.RepositoryItem = repositoryItem
        End Sub

        Public ReadOnly Property Column As XtraGrid.Columns.GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property RepositoryItem As RepositoryItem

    End Class

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    Public Class GridOptionsCustomization
        Public Property UseAdvancedCustomizationForm As DefaultBoolean
    End Class

    Public Class GridOptionsFilter
        Public Property ColumnFilterPopupMode As XtraGrid.Columns.ColumnFilterPopupMode
        Public Property DefaultFilterEditorView As FilterEditorViewMode
        Public Property FilterEditorUseMenuForOperandsAndOperators As Boolean = True
    End Class

    Public Class GridOptionsScrollAnnotations
        Public Property ShowFocusedRow As DefaultBoolean
        Public Property ShowSelectedRows As DefaultBoolean
    End Class

    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHotTrackedRow As DefaultBoolean
        Public Property InvertSelection As Boolean
        Public Property MultiSelect As Boolean
    End Class

    Public Class GridOptionsView
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property FilterCriteriaDisplayStyle As FilterCriteriaDisplayStyle
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowHorizontalLines As DefaultBoolean
        Public Property ShowIndicator As Boolean = True
        Public Property ShowVerticalLines As DefaultBoolean
    End Class

    ''' <summary>
    ''' The rows of its grid control. A row handle is the index of a row as shown; its options are
    ''' applied to the grid when an update batch ends and when the grid gets its handle.
    ''' </summary>
    Public Class GridView
        Inherits Component
        Implements ISupportInitialize

        Private _gridControl As GridControl
        Private _customizationForm As Form
        Private _lastFocusedRowHandle As Integer = Integer.MinValue

        Public Event RowCountChanged As EventHandler
        Public Event FocusedRowChanged(sender As Object, e As Base.FocusedRowChangedEventArgs)
        Public Event PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs)
        Public Event CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs)
        ''' <summary>Raised when a row is double-clicked.</summary>
        Public Event DoubleClick As EventHandler

        Public ReadOnly Property Columns As List(Of XtraGrid.Columns.GridColumn) = New List(Of XtraGrid.Columns.GridColumn)()
        Public ReadOnly Property OptionsBehavior As GridOptionsBehavior = New GridOptionsBehavior()
        Public ReadOnly Property OptionsCustomization As GridOptionsCustomization = New GridOptionsCustomization()
        Public ReadOnly Property OptionsFilter As GridOptionsFilter = New GridOptionsFilter()
        Public ReadOnly Property OptionsScrollAnnotations As GridOptionsScrollAnnotations = New GridOptionsScrollAnnotations()
        Public ReadOnly Property OptionsSelection As GridOptionsSelection = New GridOptionsSelection()
        Public ReadOnly Property OptionsView As GridOptionsView = New GridOptionsView()
        Public Property FocusRectStyle As DrawFocusRectStyle

        Public Property GridControl As GridControl
            Get
                Return _gridControl
            End Get
            Set(value As GridControl)
                If _gridControl Is value Then Return
                _gridControl = value
                If value Is Nothing Then Return
                value.MainView = Me
                Dim grid = value.Grid
                AddHandler grid.CurrentCellChanged, AddressOf GridCurrentCellChanged
                AddHandler grid.RowsAdded, Sub() RaiseEvent RowCountChanged(Me, EventArgs.Empty)
                AddHandler grid.RowsRemoved, Sub() RaiseEvent RowCountChanged(Me, EventArgs.Empty)
                AddHandler grid.MouseUp, AddressOf GridMouseUp
                AddHandler grid.CellDoubleClick, Sub(sender, e) If e.RowIndex >= 0 Then RaiseEvent DoubleClick(Me, EventArgs.Empty)
                AddHandler grid.CellFormatting, AddressOf GridCellFormatting
            End Set
        End Property

        ''' <summary>The column chooser window; it holds its caption.</summary>
        Public ReadOnly Property CustomizationForm As Form
            Get
                If _customizationForm Is Nothing Then _customizationForm = New Form() With {.FormBorderStyle = FormBorderStyle.SizableToolWindow}
                Return _customizationForm
            End Get
        End Property

        Private ReadOnly Property Grid As DataGridView
            Get
                Return _gridControl?.Grid
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                If Grid?.CurrentRow Is Nothing Then Return Integer.MinValue
                Return Grid.CurrentRow.Index
            End Get
            Set(value As Integer)
                If Grid Is Nothing OrElse value < 0 OrElse value >= Grid.Rows.Count Then Return
                Dim column = Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault()
                If column IsNot Nothing Then Grid.CurrentCell = Grid.Rows(value).Cells(column.Index)
            End Set
        End Property

        Public Function GetFocusedRow() As Object
            Return Grid?.CurrentRow?.DataBoundItem
        End Function

        Public Sub SelectRow(rowHandle As Integer)
            If Grid IsNot Nothing AndAlso rowHandle >= 0 AndAlso rowHandle < Grid.Rows.Count Then Grid.Rows(rowHandle).Selected = True
        End Sub

        Public Sub SelectAll()
            Grid?.SelectAll()
        End Sub

        Public Sub MoveLastVisible()
            If Grid IsNot Nothing Then FocusedRowHandle = Grid.Rows.Count - 1
        End Sub

        ''' <summary>Copies the selected rows as tab-separated text under a line of column captions.</summary>
        Public Sub CopyToClipboard()
            If _gridControl Is Nothing Then Return
            Dim columns = _gridControl.ShownColumns()
            Dim lines As New List(Of String) From {String.Join(vbTab, columns.Select(Function(c) c.HeaderText))}
            For Each row In Grid.SelectedRows.Cast(Of DataGridViewRow)().OrderBy(Function(r) r.Index)
                lines.Add(String.Join(vbTab, columns.Select(Function(c) Convert.ToString(row.Cells(c.Index).FormattedValue))))
            Next
            If lines.Count > 1 Then Clipboard.SetText(String.Join(Environment.NewLine, lines))
        End Sub

        ''' <summary>Brings the grid's columns and settings in line with this view.</summary>
        Friend Sub Apply()
            If Grid Is Nothing Then Return
            Dim shown = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(c.VisibleIndex < 0, Integer.MaxValue, c.VisibleIndex)).ToList()
            If Columns.Count > 0 AndAlso Not shown.SequenceEqual(Grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) TryCast(c.Tag, XtraGrid.Columns.GridColumn))) Then
                Grid.AutoGenerateColumns = False
                Grid.Columns.Clear()
                For Each column In shown
                    Grid.Columns.Add(New DataGridViewTextBoxColumn() With {
                        .DataPropertyName = column.FieldName, .Name = column.FieldName, .HeaderText = If(column.Caption, column.FieldName),
                        .FillWeight = Math.Max(1, column.Width), .Tag = column, .SortMode = DataGridViewColumnSortMode.NotSortable})
                Next
            End If
            Grid.ReadOnly = Not OptionsBehavior.Editable
            Grid.MultiSelect = OptionsSelection.MultiSelect
            Grid.RowHeadersVisible = OptionsView.ShowIndicator
            Dim horizontal As Boolean = OptionsView.ShowHorizontalLines <> DefaultBoolean.False
            Dim vertical As Boolean = OptionsView.ShowVerticalLines <> DefaultBoolean.False
            Grid.CellBorderStyle = If(horizontal AndAlso vertical, DataGridViewCellBorderStyle.Single,
                                   If(horizontal, DataGridViewCellBorderStyle.SingleHorizontal,
                                   If(vertical, DataGridViewCellBorderStyle.SingleVertical, DataGridViewCellBorderStyle.None)))
        End Sub

        Private Sub GridCurrentCellChanged(sender As Object, e As EventArgs)
            Dim handle As Integer = FocusedRowHandle
            If handle = _lastFocusedRowHandle Then Return
            _lastFocusedRowHandle = handle
            RaiseEvent FocusedRowChanged(Me, New Base.FocusedRowChangedEventArgs())
        End Sub

        Private Sub GridMouseUp(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim hit = Grid.HitTest(e.X, e.Y)
            Dim inRow As Boolean = hit.RowIndex >= 0 AndAlso (hit.Type = DataGridViewHitTestType.Cell OrElse hit.Type = DataGridViewHitTestType.RowHeader)
            RaiseEvent PopupMenuShowing(Me, New PopupMenuShowingEventArgs(New GridHitInfo(inRow, hit.RowIndex), e.Location))
        End Sub

        ''' <summary>A cell whose editor is an image combo shows the description of its value.</summary>
        Private Sub GridCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 Then Return
            Dim column = TryCast(Grid.Columns(e.ColumnIndex).Tag, XtraGrid.Columns.GridColumn)
            If column Is Nothing Then Return
            Dim args As New CustomRowCellEditEventArgs(column, e.Value, column.ColumnEdit)
            RaiseEvent CustomRowCellEdit(Me, args)
            Dim combo = TryCast(args.RepositoryItem, RepositoryItemImageComboBox)
            If combo Is Nothing Then Return
            e.Value = combo.GetDisplayText(e.Value)
            e.FormattingApplied = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Apply()
        End Sub

    End Class

End Namespace

Namespace XtraGrid

    ''' <summary>A data grid showing the rows of its DataSource through its main view.</summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Private _mainView As Views.Grid.GridView

        Friend ReadOnly Grid As New DataGridView() With {
            .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = SystemColors.Window}

        Public Sub New()
            Controls.Add(Grid)
        End Sub

        Public Property DataSource As Object
            Get
                Return Grid.DataSource
            End Get
            Set(value As Object)
                Grid.DataSource = value
            End Set
        End Property

        Public Property MainView As Views.Grid.GridView
            Get
                Return _mainView
            End Get
            Set(value As Views.Grid.GridView)
                _mainView = value
                If value IsNot Nothing Then value.GridControl = Me
            End Set
        End Property

        Public ReadOnly Property RepositoryItems As List(Of RepositoryItem) = New List(Of RepositoryItem)()

        Public Sub BeginUpdate()
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            _mainView?.Apply()
            ResumeLayout()
        End Sub

        ''' <summary>Writes the shown columns and rows, as text, to a one-sheet workbook.</summary>
        Public Sub ExportToXlsx(filePath As String)
            Dim columns = ShownColumns()
            Dim rows As New List(Of IEnumerable(Of String)) From {columns.Select(Function(c) c.HeaderText)}
            For Each row As DataGridViewRow In Grid.Rows
                rows.Add(columns.Select(Function(c) Convert.ToString(row.Cells(c.Index).FormattedValue)).ToList())
            Next
            XlsxWriter.Write(filePath, rows)
        End Sub

        Friend Function ShownColumns() As List(Of DataGridViewColumn)
            Return Grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        End Function

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            _mainView?.Apply()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _mainView?.Apply()
        End Sub

    End Class

    ''' <summary>The smallest valid workbook: one sheet of inline text cells.</summary>
    Friend NotInheritable Class XlsxWriter

        Private Const Main As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Private Const Relationships As String = "http://schemas.openxmlformats.org/package/2006/relationships"
        Private Const OfficeRelationships As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

        Friend Shared Sub Write(filePath As String, rows As IEnumerable(Of IEnumerable(Of String)))
            Dim ns As Xml.Linq.XNamespace = Main
            Dim sheet As New Xml.Linq.XElement(ns + "worksheet", New Xml.Linq.XElement(ns + "sheetData",
                rows.Select(Function(r) New Xml.Linq.XElement(ns + "row",
                    r.Select(Function(v) New Xml.Linq.XElement(ns + "c", New Xml.Linq.XAttribute("t", "inlineStr"),
                        New Xml.Linq.XElement(ns + "is", New Xml.Linq.XElement(ns + "t", v))))))))
            IO.File.Delete(filePath)
            Using archive = IO.Compression.ZipFile.Open(filePath, IO.Compression.ZipArchiveMode.Create)
                Add(archive, "[Content_Types].xml",
                    "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
                    "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>" &
                    "<Default Extension=""xml"" ContentType=""application/xml""/>" &
                    "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" &
                    "<Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
                Add(archive, "_rels/.rels",
                    "<Relationships xmlns=""" & Relationships & """><Relationship Id=""rId1"" Type=""" & OfficeRelationships & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
                Add(archive, "xl/workbook.xml",
                    "<workbook xmlns=""" & Main & """ xmlns:r=""" & OfficeRelationships & """><sheets><sheet name=""Sheet1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
                Add(archive, "xl/_rels/workbook.xml.rels",
                    "<Relationships xmlns=""" & Relationships & """><Relationship Id=""rId1"" Type=""" & OfficeRelationships & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
                Add(archive, "xl/worksheets/sheet1.xml", sheet.ToString(Xml.Linq.SaveOptions.DisableFormatting))
            End Using
        End Sub

        Private Shared Sub Add(archive As IO.Compression.ZipArchive, name As String, xml As String)
            Using writer As New IO.StreamWriter(archive.CreateEntry(name).Open(), New Text.UTF8Encoding(False))
                writer.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
                writer.Write(xml)
            End Using
        End Sub

    End Class

End Namespace
