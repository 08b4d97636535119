' Shows an About dialog whose text box carries resource lines plus the current year, and whose
' tree lists product, version, build date and operating system details, followed by a group filled
' from a DataRecord. The constructor reads the record and its StatusFlags before any handler runs.
' On Load, InitializeForm fills the text and the tree, then CenterAndSize centres the form and
' picks its height. Both LoadTree and CenterAndSize test the same flags, so the tree's second
' group and the dialog height are chosen from the same record.
Imports System.Text
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports Serilog

Partial Friend NotInheritable Class AboutForm : Inherits XtraForm

    Protected Overrides ReadOnly Property ShowMode As FormShowMode
        Get
            ' Has the DevExpress form display itself only after its initialization completes, so
            ' the Load handlers can fill the tree and resize the form before it first appears.
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    ''' <summary>
    ''' Local last-write time of the running executable. It is shown in the tree as the build date
    ''' and passed to the clipboard debug text.
    ''' </summary>
    Private ReadOnly buildDate As Date
    Private ReadOnly record As DataRecord
    Private ReadOnly counter As Integer
    Private ReadOnly daysRemaining As Integer
    Private ReadOnly flags As StatusFlags

    ''' <summary>
    ''' The licence record comes from the hidden code (CacheFactory); without it the record is empty
    ''' and holds no flags. The build date is the date the program file was written.
    ''' </summary>
    Public Sub New()
        buildDate = IO.File.GetLastWriteTime(Application.ExecutablePath)
        record = If(CacheFactory.CreateDefault(), New DataRecord())
        ' The flags are read once here and kept, so CenterAndSize and LoadTree, which run later on
        ' Load, both test the same value.
        flags = record.GetKind()
        InitializeComponent()
        ' Load handlers run in the order they are added, so the form's contents are filled in
        ' before it is centred and resized.
        AddHandler Load, AddressOf InitializeForm
        AddHandler Load, AddressOf CenterAndSize
        AddHandler Shown, AddressOf ResetCursor
    End Sub

    ''' <summary>
    ''' Setting DialogResult ends a modal ShowDialog, and the explicit Close also shuts the form
    ''' when it is shown modelessly.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        DialogResult = DialogResult.OK

        Close()
    End Sub

    Private Sub CenterAndSize(ByVal sender As Object, ByVal e As EventArgs)
        ' Centring uses the designer height; the new height keeps the top edge where centring put
        ' it, so the form grows or shrinks downward.
        CenterToParent()

        If flags.HasFlag(NativeInvoker.GetHandle(-31022011908083L)) Then
            Height = 512
        Else
            Height = 630
        End If
    End Sub

    Private Sub InitializeForm(ByVal sender As Object, ByVal e As EventArgs)
        Dim currentDate As DateTime

        Text = String.Format(Resources2.ResourceString01, ProductName)

        FormBorderEffect = BorderEffectHolder.GetBorderEffect

        LayoutControl.AllowCustomization = False

        BarManager.AllowCustomization = False
        BarManager.AllowQuickCustomization = False

        Dim builder As New StringBuilder

        builder.AppendLine(Resources2.ResourceString39)
        builder.AppendLine(Resources2.ResourceString22)

        currentDate = DateTime.Now
        ' Only the four-digit current year is passed to the format string, so the text always
        ' carries the year the dialog is opened.
        builder.AppendFormat(Resources2.ResourceString05, currentDate.ToString("yyyy"))

        InfoMemo.Text = builder.ToString

        ConfigureTree()
        LoadTree()
    End Sub

    Private Sub ResetCursor(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Default
    End Sub

    Private Sub HeaderPicture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HeaderPicture.Click
        Try
            ' The comparison is exact, so only Shift on its own asks for details; Shift together
            ' with Ctrl or Alt gives the short form.
            Dim withDetails As Boolean = ModifierKeys = Keys.Shift

            Dim info As String = RENLAVO.Utilities.EnvironmentHelper.GetDebugAppInfo(buildDate, withDetails)

            Clipboard.SetText(info)
        Catch ex As Exception
            Log.Error(ex, "Copy to Clipboard")
        End Try
    End Sub

    Private Sub ConfigureTree()
        ' The Try/Finally pairs BeginUpdate with EndUpdate, so the tree resumes drawing even if
        ' one setting throws.
        Try
            InfoTree.BeginUpdate()

            NameColumn.MinWidth = 160
            NameColumn.Width = 160

            NameColumn.OptionsColumn.AllowSize = True
            NameColumn.OptionsColumn.FixedWidth = True

            InfoTree.OptionsBehavior.Editable = False
            InfoTree.OptionsBehavior.ReadOnly = True

            InfoTree.ColumnPanelRowHeight = 22

            InfoTree.OptionsView.ShowFilterPanelMode = DevExpress.XtraTreeList.ShowFilterPanelMode.Never

            ValueColumn.OptionsFilter.AllowFilter = False

            InfoTree.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
            InfoTree.OptionsSelection.EnableAppearanceFocusedCell = False

            InfoTree.OptionsView.ShowHorzLines = False
            InfoTree.OptionsView.ShowIndentAsRowStyle = True
            InfoTree.OptionsView.ShowIndicator = False
            InfoTree.OptionsView.ShowVertLines = False

            InfoTree.RowHeight = 21

            ' Every StateImageIndex set in LoadTree and the detail builders refers to a position
            ' in this image collection.
            InfoTree.StateImageList = IconCollection

        Finally
            InfoTree.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Appends name, owner and creation-date rows under parentNode. It then adds a row with a state
    ''' icon whose two children hold the record's size and description.
    ''' </summary>
    Private Sub AddPrimaryDetails(ByVal parentNode As TreeListNode)
        Dim node As TreeListNode = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString15)
        node.SetValue(ValueColumn, record.GetName)

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString42)
        node.SetValue(ValueColumn, record.GetOwner)

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString45)
        node.SetValue(ValueColumn, record.GetCreatedAt().ToLongDateString)

        ' The row for days remaining hangs under the creation-date row. For example, -3 gives icon
        ' 7, 45 gives icon 4, and 120 adds no row at all because it falls outside both ranges.
        If daysRemaining < 0 Then
            Dim expiredNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

            expiredNode.SetValue(NameColumn, Resources2.ResourceString07)
            expiredNode.SetValue(ValueColumn, daysRemaining)

            expiredNode.StateImageIndex = 7
        ElseIf daysRemaining >= 0 AndAlso daysRemaining <= 90 Then
            Dim remainingNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

            remainingNode.SetValue(NameColumn, Resources2.ResourceString07)
            remainingNode.SetValue(ValueColumn, daysRemaining)

            remainingNode.StateImageIndex = 4
        End If

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString06)

        node.StateImageIndex = 3

        Dim sizeNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

        sizeNode.SetValue(NameColumn, Resources2.ResourceString15)
        sizeNode.SetValue(ValueColumn, record.GetSize)

        Dim descriptionNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

        descriptionNode.SetValue(NameColumn, Resources2.ResourceString21)
        descriptionNode.SetValue(ValueColumn, record.GetDescription)
    End Sub

    ''' <summary>
    ''' Adds a single row showing the counter field under the given group.
    ''' </summary>
    Private Sub AddCounterNode(ByVal parentNode As TreeListNode)
        Dim node As TreeListNode = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString07)
        node.SetValue(ValueColumn, counter)
    End Sub

    ''' <summary>
    ''' Builds the same row layout and the same day ranges and icons as AddPrimaryDetails, this time
    ''' under the group chosen by the second flag test.
    ''' </summary>
    Private Sub AddSecondaryDetails(ByVal parentNode As TreeListNode)
        Dim node As TreeListNode = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString15)
        node.SetValue(ValueColumn, record.GetName)

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString42)
        node.SetValue(ValueColumn, record.GetOwner)

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString45)
        node.SetValue(ValueColumn, record.GetCreatedAt().ToLongDateString)

        If daysRemaining < 0 Then
            Dim expiredNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

            expiredNode.SetValue(NameColumn, Resources2.ResourceString07)
            expiredNode.SetValue(ValueColumn, daysRemaining)

            expiredNode.StateImageIndex = 7
        ElseIf daysRemaining >= 0 AndAlso daysRemaining <= 90 Then
            Dim remainingNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

            remainingNode.SetValue(NameColumn, Resources2.ResourceString07)
            remainingNode.SetValue(ValueColumn, daysRemaining)

            remainingNode.StateImageIndex = 4
        End If

        node = InfoTree.AppendNode(Nothing, parentNode)

        node.SetValue(NameColumn, Resources2.ResourceString06)

        node.StateImageIndex = 3

        Dim sizeNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

        sizeNode.SetValue(NameColumn, Resources2.ResourceString15)
        sizeNode.SetValue(ValueColumn, record.GetSize)

        Dim descriptionNode As TreeListNode = InfoTree.AppendNode(Nothing, node)

        descriptionNode.SetValue(NameColumn, Resources2.ResourceString21)
        descriptionNode.SetValue(ValueColumn, record.GetDescription)
    End Sub

    Private Sub LoadTree()
        ' Clearing first keeps a repeated call from duplicating the groups.
        InfoTree.Nodes.Clear()

        ' rootNode stays Nothing, so each AppendNode call with it as parent creates a top-level
        ' group.
        Dim rootNode As TreeListNode = Nothing, groupNode As TreeListNode = Nothing, itemNode As TreeListNode = Nothing

        groupNode = InfoTree.AppendNode(Nothing, rootNode)

        groupNode.SetValue(NameColumn, Resources2.ResourceString38)
        groupNode.SetValue(ValueColumn, String.Empty)

        groupNode.StateImageIndex = 0

        itemNode = InfoTree.AppendNode(Nothing, groupNode)

        itemNode.SetValue(NameColumn, Resources2.ResourceString46)
        itemNode.SetValue(ValueColumn, AppInfo.GetProductText)

        itemNode = InfoTree.AppendNode(Nothing, groupNode)

        itemNode.SetValue(NameColumn, Resources2.ResourceString02)
        itemNode.SetValue(ValueColumn, Application.ProductVersion)

        itemNode = InfoTree.AppendNode(Nothing, groupNode)

        itemNode.SetValue(NameColumn, Resources2.ResourceString03)
        itemNode.SetValue(ValueColumn, buildDate.ToString("dd MMMM yyyy"))

        itemNode = InfoTree.AppendNode(Nothing, groupNode)

        itemNode.SetValue(NameColumn, Resources2.ResourceString36)
        ' Trim drops surrounding whitespace from the OS name before the architecture text is
        ' appended after a dash.
        itemNode.SetValue(ValueColumn, String.Concat(My.Computer.Info.OSFullName.Trim, " - ", RENLAVO.Utilities.EnvironmentHelper.GetArchitectureInfo))

        itemNode.StateImageIndex = 1

        ' The OS version number hangs as a child under the operating-system row.
        Dim versionNode As TreeListNode = InfoTree.AppendNode(Nothing, itemNode)

        versionNode.SetValue(NameColumn, Resources2.ResourceString54)
        versionNode.SetValue(ValueColumn, My.Computer.Info.OSVersion.ToString)

        ' The second group is always appended, but it gets a caption, icon and children only when
        ' one of the flag tests below matches.
        groupNode = InfoTree.AppendNode(Nothing, rootNode)

        ' The tests are made in order and the first match wins, so a record holding more than one
        ' of these flags shows only the earliest group. When none matches, the group stays an
        ' empty top-level row.
        If flags.HasFlag(NativeInvoker.GetHandle(-55965428187123L)) Then
            groupNode.SetValue(NameColumn, Resources2.ResourceString19)

            groupNode.StateImageIndex = 2

            AddPrimaryDetails(groupNode)
        ElseIf flags.HasFlag(NativeInvoker.GetHandle(-272380240854959L)) Then
            groupNode.SetValue(NameColumn, Resources2.ResourceString20)

            groupNode.StateImageIndex = 5

            AddSecondaryDetails(groupNode)
        ElseIf flags.HasFlag(NativeInvoker.GetHandle(-186542635089907L)) Then
            groupNode.SetValue(NameColumn, Resources2.ResourceString11)

            groupNode.StateImageIndex = 6

            AddCounterNode(groupNode)
        End If

        ' Expanding every node shows the nested rows, such as the OS version and the days
        ' remaining, without the user having to click.
        InfoTree.ExpandAll()
    End Sub

End Class
