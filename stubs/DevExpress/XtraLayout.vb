' Stand-in for DevExpress WinForms (not served): layout control on a Panel that places each item's control in the item's cell, growing the cells that have no fixed size.

Namespace XtraLayout.Utils

    Public Enum LayoutVisibility
        Always = 0
        Never
    End Enum

    ''' <summary>Space around an item or inside a group, given as left, right, top, bottom.</summary>
    Public Structure Padding

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub

        Friend ReadOnly Left As Integer
        Friend ReadOnly Right As Integer
        Friend ReadOnly Top As Integer
        Friend ReadOnly Bottom As Integer

        Friend Function Deflate(bounds As Rectangle) As Rectangle
            Return New Rectangle(bounds.X + Left, bounds.Y + Top, Math.Max(0, bounds.Width - Left - Right), Math.Max(0, bounds.Height - Top - Bottom))
        End Function

    End Structure

End Namespace

Namespace XtraLayout

    Public Enum SizeConstraintsType
        [Default] = 0
        Custom
    End Enum

    ''' <summary>A cell of a layout group, at Location with Size in the group's designed coordinates.</summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _visibility As Utils.LayoutVisibility

        Public Property Name As String
        Public Property Text As String
        Public Property CustomizationFormText As String
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property Location As Point
        Public Property Size As Size
        Public Property MinSize As Size
        ''' <summary>A width or height above zero fixes the item in that direction.</summary>
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property AllowHotTrack As Boolean = True
        Public Property Padding As Utils.Padding = New Utils.Padding(2, 2, 2, 2)
        Public Property Spacing As Utils.Padding

        Friend Property Parent As LayoutControlGroup

        Public Property Visibility As Utils.LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As Utils.LayoutVisibility)
                _visibility = value
                OnVisibilityChanged()
                Parent?.Owner?.PerformLayout()
            End Set
        End Property

        Protected Overridable Sub OnVisibilityChanged()
        End Sub

        Friend Overridable ReadOnly Property FixedWidth As Boolean
            Get
                Return MaxSize.Width > 0
            End Get
        End Property

        Friend Overridable ReadOnly Property FixedHeight As Boolean
            Get
                Return MaxSize.Height > 0
            End Get
        End Property

        Friend Overridable Sub Arrange(bounds As Rectangle)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
    End Class

    ''' <summary>A line across its cell; it keeps its thin side.</summary>
    Public Class SimpleSeparator
        Inherits BaseLayoutItem

        Friend Overrides ReadOnly Property FixedWidth As Boolean
            Get
                Return MyBase.FixedWidth OrElse Size.Width < Size.Height
            End Get
        End Property

        Friend Overrides ReadOnly Property FixedHeight As Boolean
            Get
                Return MyBase.FixedHeight OrElse Size.Height <= Size.Width
            End Get
        End Property

        Friend Property Bounds As Rectangle

        Friend Overrides Sub Arrange(bounds As Rectangle)
            Me.Bounds = bounds
        End Sub

    End Class

    ''' <summary>Places its control in its cell, after its caption when the caption is shown.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private _control As Control

        Public Property ControlAlignment As ContentAlignment
        Public Property ContentVertAlignment As VertAlignment

        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                OnVisibilityChanged()
            End Set
        End Property

        Friend Property TextBounds As Rectangle

        Friend Overrides ReadOnly Property FixedWidth As Boolean
            Get
                Return MyBase.FixedWidth OrElse (_control IsNot Nothing AndAlso _control.MaximumSize.Width > 0)
            End Get
        End Property

        Friend Overrides ReadOnly Property FixedHeight As Boolean
            Get
                Return MyBase.FixedHeight OrElse (_control IsNot Nothing AndAlso _control.MaximumSize.Height > 0)
            End Get
        End Property

        Protected Overrides Sub OnVisibilityChanged()
            If _control IsNot Nothing Then _control.Visible = Visibility <> Utils.LayoutVisibility.Never
        End Sub

        Friend Overrides Sub Arrange(bounds As Rectangle)
            TextBounds = Rectangle.Empty
            If _control Is Nothing Then Return
            Dim area = Padding.Deflate(bounds)
            If TextVisible AndAlso Not String.IsNullOrEmpty(Text) Then
                Dim textWidth As Integer = If(TextSize.Width > 0, TextSize.Width, TextRenderer.MeasureText(Text, _control.Font).Width)
                textWidth += If(Parent Is Nothing, 5, Parent.OptionsItemText.TextToControlDistance)
                TextBounds = New Rectangle(area.X, area.Y, Math.Min(textWidth, area.Width), area.Height)
                area = New Rectangle(area.X + TextBounds.Width, area.Y, area.Width - TextBounds.Width, area.Height)
            End If
            _control.Bounds = area
            If ContentVertAlignment = VertAlignment.Center AndAlso _control.Height < area.Height Then
                _control.Top = area.Y + (area.Height - _control.Height) \ 2
            End If
        End Sub

    End Class

    Public Class GroupOptionsItemText
        Public Property TextToControlDistance As Integer = 5
    End Class

    Public Class LayoutItemCollection
        Inherits ObjectModel.Collection(Of BaseLayoutItem)

        Private ReadOnly _group As LayoutControlGroup

        Friend Sub New(group As LayoutControlGroup)
            _group = group
        End Sub

        Public Sub AddRange(items As IEnumerable(Of BaseLayoutItem))
            For Each layoutItem In items
                Add(layoutItem)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item.Parent = _group
        End Sub

    End Class

    ''' <summary>
    ''' Lays its items out as a grid cut at every item edge. When the group is larger or smaller than
    ''' designed, the difference is shared by the grid columns (rows) that no fixed-width
    ''' (fixed-height) item crosses; items keep their cells, so nothing overlaps.
    ''' </summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Public Sub New()
            Items = New LayoutItemCollection(Me)
            Padding = New Utils.Padding(10, 10, 10, 10)
        End Sub

        Public ReadOnly Property Items As LayoutItemCollection
        Public ReadOnly Property OptionsItemText As GroupOptionsItemText = New GroupOptionsItemText()
        Public Property EnableIndentsWithoutBorders As DefaultBoolean
        Public Property GroupBordersVisible As Boolean = True

        Friend Property Owner As LayoutControl
            Get
                Return If(_owner, Parent?.Owner)
            End Get
            Set(value As LayoutControl)
                _owner = value
            End Set
        End Property
        Private _owner As LayoutControl

        Friend Overrides Sub Arrange(bounds As Rectangle)
            Dim content = Padding.Deflate(bounds)
            Dim designed As Size = Padding.Deflate(New Rectangle(Point.Empty, Size)).Size
            Dim placed = Items.ToList()
            If placed.Count = 0 Then Return
            If designed.IsEmpty Then designed = New Size(placed.Max(Function(i) i.Location.X + i.Size.Width), placed.Max(Function(i) i.Location.Y + i.Size.Height))
            Dim xs = Cuts(placed.Select(Function(i) i.Location.X), placed.Select(Function(i) i.Location.X + i.Size.Width))
            Dim ys = Cuts(placed.Select(Function(i) i.Location.Y), placed.Select(Function(i) i.Location.Y + i.Size.Height))
            Dim newXs = Stretch(xs, content.X, content.Width - designed.Width,
                                Function(a, b) placed.Any(Function(i) i.FixedWidth AndAlso i.Location.X <= a AndAlso i.Location.X + i.Size.Width >= b))
            Dim newYs = Stretch(ys, content.Y, content.Height - designed.Height,
                                Function(a, b) placed.Any(Function(i) i.FixedHeight AndAlso i.Location.Y <= a AndAlso i.Location.Y + i.Size.Height >= b))
            For Each item In placed
                If item.Visibility = Utils.LayoutVisibility.Never Then Continue For
                Dim left = newXs(xs.IndexOf(item.Location.X)), right = newXs(xs.IndexOf(item.Location.X + item.Size.Width))
                Dim top = newYs(ys.IndexOf(item.Location.Y)), bottom = newYs(ys.IndexOf(item.Location.Y + item.Size.Height))
                item.Arrange(New Rectangle(left, top, Math.Max(0, right - left), Math.Max(0, bottom - top)))
            Next
        End Sub

        Private Shared Function Cuts(starts As IEnumerable(Of Integer), ends As IEnumerable(Of Integer)) As List(Of Integer)
            Return starts.Concat(ends).Distinct().OrderBy(Function(v) v).ToList()
        End Function

        ''' <summary>New positions of the cuts: the free spans between them share the extra space.</summary>
        Private Shared Function Stretch(cuts As List(Of Integer), origin As Integer, extra As Integer, isFixed As Func(Of Integer, Integer, Boolean)) As List(Of Integer)
            Dim free = Enumerable.Range(0, cuts.Count - 1).Where(Function(k) Not isFixed(cuts(k), cuts(k + 1))).ToList()
            Dim result As New List(Of Integer) From {origin + cuts(0)}
            Dim given As Integer = 0
            For k As Integer = 0 To cuts.Count - 2
                Dim span As Integer = cuts(k + 1) - cuts(k)
                If free.Contains(k) Then
                    Dim share As Integer = If(k = free.Last(), extra - given, extra \ free.Count)
                    given += share
                    span = Math.Max(0, span + share)
                End If
                result.Add(result(k) + span)
            Next
            Return result
        End Function

    End Class

    Public Class LayoutControlOptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    ''' <summary>Hosts the controls of its items and arranges them whenever it lays out; draws the item captions.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Private _root As LayoutControlGroup

        Public Property AllowCustomization As Boolean = True

        Public ReadOnly Property OptionsCustomizationForm As LayoutControlOptionsCustomizationForm = New LayoutControlOptionsCustomizationForm()

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                _root = value
                If value IsNot Nothing Then value.Owner = Me
                PerformLayout()
            End Set
        End Property

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            _root?.Arrange(ClientRectangle)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _root Is Nothing Then Return
            For Each item In AllItems(_root).OfType(Of LayoutControlItem)()
                If item.TextBounds.IsEmpty OrElse item.Visibility = Utils.LayoutVisibility.Never Then Continue For
                TextRenderer.DrawText(e.Graphics, item.Text, Font, item.TextBounds, ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            Next
            For Each separator In AllItems(_root).OfType(Of SimpleSeparator)()
                Dim line = separator.Bounds
                If line.IsEmpty Then Continue For
                e.Graphics.DrawLine(SystemPens.ControlDark, line.Left, line.Top, line.Right - 1, line.Bottom - 1)
            Next
        End Sub

        Private Shared Iterator Function AllItems(group As LayoutControlGroup) As IEnumerable(Of BaseLayoutItem)
            For Each item In group.Items
                Yield item
                Dim inner = TryCast(item, LayoutControlGroup)
                If inner IsNot Nothing Then
                    For Each nested In AllItems(inner)
                        Yield nested
                    Next
                End If
            Next
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            PerformLayout()
        End Sub

    End Class

End Namespace
