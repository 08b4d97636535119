' Stand-in for DevExpress WinForms (not served): bar manager, bars, bar items and popup menus on ToolStrip, ToolStripItem and ContextMenuStrip; tab pane on TabControl.

Namespace XtraBars

    Public Enum BarDockStyle
        None = 0
        Top
        Bottom
    End Enum

    Public Enum BarLinkUserDefines
        None = 0
        PaintStyle
    End Enum

    Public Enum BarItemPaintStyle
        Standard = 0
        CaptionGlyph
    End Enum

    Public Class BarShortcut

        Public Sub New(key As Keys)
            Me.Key = key
        End Sub

        Friend ReadOnly Property Key As Keys

    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Friend Sub New(item As BarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BarItem

    End Class

    Public Class BarItemImageOptions
        Public Property SvgImage As SvgImage
        Public Property SvgImageSize As Size
    End Class

    ''' <summary>
    ''' A command shown as a tool strip or menu item. Its caption, tooltip and Enabled state follow
    ''' to every item made for it, and a click on any of them raises ItemClick through PerformClick.
    ''' </summary>
    Public MustInherit Class BarItem
        Inherits Component

        Private ReadOnly _views As New List(Of ToolStripItem)()
        Private _caption As String = String.Empty
        Private _enabled As Boolean = True
        Private _superTip As SuperToolTip

        Public Event ItemClick(sender As Object, e As ItemClickEventArgs)

        Public Property Id As Integer

        Public Property Name As String

        Public Property ItemShortcut As BarShortcut

        Public ReadOnly Property ImageOptions As BarItemImageOptions = New BarItemImageOptions()

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                For Each view In _views
                    view.Text = value
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                For Each view In _views
                    view.Enabled = value
                Next
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                For Each view In _views
                    view.ToolTipText = value?.GetText()
                Next
            End Set
        End Property

        Public Sub PerformClick()
            If _enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        ''' <summary>Makes a new tool strip item (forMenu: a menu item) that stands for this item.</summary>
        Friend Function CreateView(forMenu As Boolean) As ToolStripItem
            Dim view As ToolStripItem = NewView(forMenu)
            view.Text = _caption
            view.Enabled = _enabled
            view.ToolTipText = _superTip?.GetText()
            If ItemShortcut IsNot Nothing AndAlso TypeOf view Is ToolStripMenuItem Then
                DirectCast(view, ToolStripMenuItem).ShortcutKeyDisplayString = New KeysConverter().ConvertToString(ItemShortcut.Key)
            End If
            _views.Add(view)
            AddHandler view.Disposed, Sub() _views.Remove(view)
            Return view
        End Function

        Protected Overridable Function NewView(forMenu As Boolean) As ToolStripItem
            Dim view As ToolStripItem = If(forMenu, New ToolStripMenuItem(), DirectCast(New ToolStripButton(), ToolStripItem))
            AddHandler view.Click, Sub() PerformClick()
            Return view
        End Function

    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarToggleSwitchItem
        Inherits BarItem

        Protected Overrides Function NewView(forMenu As Boolean) As ToolStripItem
            Dim view = MyBase.NewView(forMenu)
            If TypeOf view Is ToolStripButton Then DirectCast(view, ToolStripButton).CheckOnClick = True
            If TypeOf view Is ToolStripMenuItem Then DirectCast(view, ToolStripMenuItem).CheckOnClick = True
            Return view
        End Function

    End Class

    Public Class BarStaticItem
        Inherits BarItem

        Protected Overrides Function NewView(forMenu As Boolean) As ToolStripItem
            Return New ToolStripLabel()
        End Function

    End Class

    ''' <summary>A drop-down whose items are made from its links each time it opens.</summary>
    Public Class BarSubItem
        Inherits BarItem

        Public ReadOnly Property LinksPersistInfo As List(Of LinkPersistInfo) = New List(Of LinkPersistInfo)()

        Protected Overrides Function NewView(forMenu As Boolean) As ToolStripItem
            Dim view As ToolStripDropDownItem = If(forMenu, New ToolStripMenuItem(), DirectCast(New ToolStripDropDownButton(), ToolStripDropDownItem))
            LinkPersistInfo.Fill(view.DropDownItems, LinksPersistInfo)
            AddHandler view.DropDownOpening, Sub() LinkPersistInfo.Fill(view.DropDownItems, LinksPersistInfo)
            Return view
        End Function

    End Class

    ''' <summary>Lists the palettes; choosing one makes it the application's active palette.</summary>
    Public Class SkinPaletteDropDownButtonItem
        Inherits BarItem

        Protected Overrides Function NewView(forMenu As Boolean) As ToolStripItem
            Dim view As ToolStripDropDownItem = If(forMenu, New ToolStripMenuItem(), DirectCast(New ToolStripDropDownButton(), ToolStripDropDownItem))
            For Each palette In UserLookAndFeel.PaletteNames
                Dim paletteName As String = palette
                Dim paletteItem As New ToolStripMenuItem(paletteName)
                AddHandler paletteItem.Click, Sub() UserLookAndFeel.Default.SetSkinStyle(UserLookAndFeel.Default.SkinName, paletteName)
                view.DropDownItems.Add(paletteItem)
            Next
            AddHandler view.DropDownOpening,
                Sub()
                    For Each paletteItem As ToolStripMenuItem In view.DropDownItems
                        paletteItem.Checked = paletteItem.Text = UserLookAndFeel.Default.ActiveSvgPaletteName
                    Next
                End Sub
            Return view
        End Function

    End Class

    ''' <summary>One item in a bar, sub-menu or popup menu, with a separator before it when it begins a group.</summary>
    Public Class LinkPersistInfo

        Public Sub New(item As BarItem)
            Me.New(item, False)
        End Sub

        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub

        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, paintStyle As BarItemPaintStyle)
            Me.New(item, False)
        End Sub

        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean, visible As Boolean,
                       mostRecentlyUsed As Boolean, width As Integer, image As Object, paintStyle As BarItemPaintStyle)
            Me.New(item, beginGroup)
        End Sub

        Friend ReadOnly Property Item As BarItem
        Friend ReadOnly Property BeginGroup As Boolean

        Friend Shared Sub Fill(target As ToolStripItemCollection, links As IEnumerable(Of LinkPersistInfo), Optional forMenu As Boolean = True)
            For Each old In target.Cast(Of ToolStripItem)().ToList()
                old.Dispose()
            Next
            target.Clear()
            For Each link In links
                If link.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator())
                target.Add(link.Item.CreateView(forMenu))
            Next
        End Sub

    End Class

    Friend Enum BarKind
        Tool = 0
        MainMenu
        StatusBar
    End Enum

    Public Class BarOptions
        Public Property UseWholeRow As Boolean
    End Class

    ''' <summary>A tool bar: its links become the items of a ToolStrip in the dock control of its side.</summary>
    Public Class Bar

        Public Property BarName As String
        Public Property Text As String
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle
        Public Property BarItemHorzIndent As Integer

        Public ReadOnly Property OptionsBar As BarOptions = New BarOptions()

        Public ReadOnly Property LinksPersistInfo As List(Of LinkPersistInfo) = New List(Of LinkPersistInfo)()

        ''' <summary>A tool strip; the main menu is a menu strip of menu items, the status bar a status strip.</summary>
        Friend Function CreateStrip(kind As BarKind) As ToolStrip
            Dim strip As ToolStrip = If(kind = BarKind.MainMenu, New MenuStrip(), If(kind = BarKind.StatusBar, New StatusStrip(), New ToolStrip()))
            strip.Text = Text
            strip.GripStyle = ToolStripGripStyle.Hidden
            strip.Dock = System.Windows.Forms.DockStyle.Fill
            LinkPersistInfo.Fill(strip.Items, LinksPersistInfo, kind = BarKind.MainMenu)
            Return strip
        End Function

    End Class

    Public Class BarDockControl
        Inherits Panel

        Public Property Manager As BarManager

    End Class

    ''' <summary>
    ''' Puts its bars into the dock controls of its form once the form has a handle, and runs an
    ''' item's click when its shortcut is pressed on that form.
    ''' </summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize, IDXMenuManager

        Private _form As Control
        Private _built As Boolean

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property DockControls As List(Of BarDockControl) = New List(Of BarDockControl)()

        Public ReadOnly Property Bars As List(Of Bar) = New List(Of Bar)()

        Public ReadOnly Property Items As List(Of BarItem) = New List(Of BarItem)()

        Public Property MaxItemId As Integer

        Public Property AllowCustomization As Boolean = True

        Public Property AllowQuickCustomization As Boolean = True

        Public Property MainMenu As Bar

        Public Property StatusBar As Bar

        Public Property Form As Control
            Get
                Return _form
            End Get
            Set(value As Control)
                _form = value
                AddHandler value.HandleCreated, Sub() BuildBars()
                Dim host = TryCast(value, Form)
                If host IsNot Nothing Then
                    host.KeyPreview = True
                    AddHandler host.KeyDown, AddressOf FormKeyDown
                End If
            End Set
        End Property

        Private Sub BuildBars()
            If _built Then Return
            _built = True
            For Each bar In Bars.OrderBy(Function(b) b.DockRow)
                Dim side As DockStyle = If(bar.DockStyle = BarDockStyle.Bottom, DockStyle.Bottom, DockStyle.Top)
                Dim dock = DockControls.FirstOrDefault(Function(d) d.Dock = side)
                If dock Is Nothing Then Continue For
                Dim strip = bar.CreateStrip(If(bar Is MainMenu, BarKind.MainMenu, If(bar Is StatusBar, BarKind.StatusBar, BarKind.Tool)))
                dock.Controls.Add(strip)
                dock.Height = Math.Max(strip.PreferredSize.Height, strip.Height)
            Next
        End Sub

        Private Sub FormKeyDown(sender As Object, e As KeyEventArgs)
            Dim item = Items.FirstOrDefault(Function(i) i.ItemShortcut IsNot Nothing AndAlso i.ItemShortcut.Key = e.KeyData AndAlso i.Enabled)
            If item Is Nothing Then Return
            item.PerformClick()
            e.Handled = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A context menu made from its links each time it is shown.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _menu As New ContextMenuStrip()

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property LinksPersistInfo As List(Of LinkPersistInfo) = New List(Of LinkPersistInfo)()

        Public Property Manager As BarManager

        Public Property Name As String

        ''' <summary>Raised before the menu opens; Cancel keeps it closed.</summary>
        Public Event BeforePopup As CancelEventHandler

        Public Sub ShowPopup(manager As BarManager, screenPoint As Point)
            Show(screenPoint)
        End Sub

        Friend Sub Show(screenPoint As Point)
            Dim args As New CancelEventArgs()
            RaiseEvent BeforePopup(Me, args)
            If args.Cancel Then Return
            LinkPersistInfo.Fill(_menu.Items, LinksPersistInfo)
            _menu.Show(screenPoint)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _menu.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

Namespace XtraBars.Navigation

    Public Class NavigationPageBase
        Inherits TabPage
    End Class

    Public Class TabNavigationPage
        Inherits NavigationPageBase

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

    End Class

    ''' <summary>Tabs whose pages are added as its controls.</summary>
    Public Class TabPane
        Inherits TabControl
        Implements ISupportInitialize

        Public ReadOnly Property Pages As List(Of NavigationPageBase) = New List(Of NavigationPageBase)()

        Public Property RegularSize As Size

        Public Property SelectedPage As NavigationPageBase
            Get
                Return TryCast(SelectedTab, NavigationPageBase)
            End Get
            Set(value As NavigationPageBase)
                SelectedTab = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
