' Stand-in for DevExpress WinForms (not served): text, memo, button, combo and check editors with their Properties objects, on TextBox, ComboBox and CheckBox.

Namespace XtraEditors.Controls

    Public Enum BorderStyles
        [Default] = 0
        NoBorder
    End Enum

    Public Enum ButtonPredefines
        Ellipsis = 0
        Combo
    End Enum

    Public Enum TextEditStyles
        Standard = 0
        DisableTextEditor
    End Enum

    Public Class EditorButton

        Public Sub New()
        End Sub

        Public Sub New(kind As ButtonPredefines)
        End Sub

    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs

        Friend Sub New(button As EditorButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As EditorButton

    End Class

    ''' <summary>A value with the text and image index that stand for it in a cell.</summary>
    Public Class ImageComboBoxItem

        Public Sub New(value As Object, imageIndex As Integer)
            Me.New(Convert.ToString(value), value, imageIndex)
        End Sub

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub

        Friend ReadOnly Property Description As String
        Friend ReadOnly Property Value As Object
        Friend ReadOnly Property ImageIndex As Integer

    End Class

    Public Class ImageComboBoxItemCollection
        Inherits List(Of ImageComboBoxItem)

        Public Overloads Sub Add(description As String, value As Object, imageIndex As Integer)
            Add(New ImageComboBoxItem(description, value, imageIndex))
        End Sub

    End Class

End Namespace

Namespace XtraEditors.Repository

    ''' <summary>An editor's settings; an editor control applies them as they are set.</summary>
    Public MustInherit Class RepositoryItem
        Implements ISupportInitialize

        Public Property Name As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _owner As TextBox
        Private _readOnly As Boolean
        Private _borderStyle As BorderStyles
        Private _autoHeight As Boolean = True
        Private _useReadOnlyAppearance As Boolean = True

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Apply()
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject = New AppearanceObject()

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                Apply()
            End Set
        End Property

        Public Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                Apply()
            End Set
        End Property

        Public Property AutoHeight As Boolean
            Get
                Return _autoHeight
            End Get
            Set(value As Boolean)
                _autoHeight = value
                Apply()
            End Set
        End Property

        ''' <summary>False keeps the normal background on a read-only editor.</summary>
        Public Property UseReadOnlyAppearance As Boolean
            Get
                Return _useReadOnlyAppearance
            End Get
            Set(value As Boolean)
                _useReadOnlyAppearance = value
                Apply()
            End Set
        End Property

        Friend Sub Attach(owner As TextBox)
            _owner = owner
            Apply()
        End Sub

        Protected Friend Overridable Sub Apply()
            If _owner Is Nothing Then Return
            _owner.ReadOnly = _readOnly
            _owner.BorderStyle = If(_borderStyle = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.Fixed3D)
            If Not _autoHeight Then _owner.AutoSize = False
            If _readOnly AndAlso Not _useReadOnlyAppearance Then _owner.BackColor = SystemColors.Window
            If Appearance.Font IsNot Nothing Then _owner.Font = Appearance.Font
        End Sub

        Protected ReadOnly Property Owner As TextBox
            Get
                Return _owner
            End Get
        End Property

    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Private _scrollBars As ScrollBars = ScrollBars.Vertical

        Public Property ScrollBars As ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(value As ScrollBars)
                _scrollBars = value
                Apply()
            End Set
        End Property

        Protected Friend Overrides Sub Apply()
            MyBase.Apply()
            If Owner IsNot Nothing Then Owner.ScrollBars = _scrollBars
        End Sub

    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Public ReadOnly Property Buttons As List(Of EditorButton) = New List(Of EditorButton)()

    End Class

    ''' <summary>The list and style of a combo editor; Items is the combo box's own list.</summary>
    Public Class RepositoryItemComboBox
        Inherits RepositoryItem

        Private ReadOnly _owner As ComboBox
        Private _textEditStyle As TextEditStyles

        Friend Sub New(owner As ComboBox)
            _owner = owner
        End Sub

        Public ReadOnly Property Items As ComboBox.ObjectCollection
            Get
                Return _owner.Items
            End Get
        End Property

        Public ReadOnly Property Buttons As List(Of EditorButton) = New List(Of EditorButton)()

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _textEditStyle
            End Get
            Set(value As TextEditStyles)
                _textEditStyle = value
                _owner.DropDownStyle = If(value = TextEditStyles.DisableTextEditor, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _owner As CheckBox
        Private _caption As String
        Private _glyphAlignment As HorzAlignment
        Private _allowGrayed As Boolean

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                If _owner IsNot Nothing Then _owner.Text = value
            End Set
        End Property

        ''' <summary>Far puts the box after the caption.</summary>
        Public Property GlyphAlignment As HorzAlignment
            Get
                Return _glyphAlignment
            End Get
            Set(value As HorzAlignment)
                _glyphAlignment = value
                If _owner IsNot Nothing Then _owner.CheckAlign = If(value = HorzAlignment.Far, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
            End Set
        End Property

        ''' <summary>Allows the third, indeterminate state (a Nothing value).</summary>
        Public Property AllowGrayed As Boolean
            Get
                Return _allowGrayed
            End Get
            Set(value As Boolean)
                _allowGrayed = value
                If _owner IsNot Nothing Then _owner.ThreeState = value
            End Set
        End Property

        Friend Sub Attach(owner As CheckBox)
            _owner = owner
        End Sub

    End Class

    ''' <summary>Shows a cell value as the description of the item that holds that value.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem

        Public Property SmallImages As Object

        Public ReadOnly Property Items As ImageComboBoxItemCollection = New ImageComboBoxItemCollection()

        Friend Function GetDisplayText(value As Object) As String
            For Each item In Items
                If Object.Equals(item.Value, value) OrElse Convert.ToString(item.Value) = Convert.ToString(value) Then Return item.Description
            Next
            Return Convert.ToString(value)
        End Function

    End Class

End Namespace

Namespace XtraEditors

    Public Class TextEdit
        Inherits TextBox

        Private ReadOnly _properties As RepositoryItemTextEdit

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemTextEdit)
            _properties = properties
            properties.Attach(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = Convert.ToString(value)
            End Set
        End Property

        Public Property MenuManager As IDXMenuManager

        Public Property StyleController As Object

    End Class

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            MyBase.New(New RepositoryItemMemoEdit())
            Multiline = True
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

    End Class

    ''' <summary>A text editor with a button at its right edge that raises ButtonClick for the first editor button.</summary>
    Public Class ButtonEdit
        Inherits TextEdit

        Private ReadOnly _button As New Button() With {.Text = "...", .Dock = DockStyle.Right, .Width = 24, .Cursor = Cursors.Default}

        Public Event ButtonClick(sender As Object, e As ButtonPressedEventArgs)

        Public Sub New()
            MyBase.New(New RepositoryItemButtonEdit())
            Controls.Add(_button)
            AddHandler _button.Click, Sub() PerformClick(Properties.Buttons.FirstOrDefault())
        End Sub

        Public Sub PerformClick(button As EditorButton)
            RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs(button))
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property

    End Class

    ''' <summary>A combo box whose EditValue is the selected item, or the value set when no item equals it.</summary>
    Public Class ComboBoxEdit
        Inherits ComboBox

        Private _editValue As Object

        Public Sub New()
            Properties = New RepositoryItemComboBox(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemComboBox

        Public Property EditValue As Object
            Get
                If SelectedIndex >= 0 Then Return SelectedItem
                Return _editValue
            End Get
            Set(value As Object)
                _editValue = value
                Dim index As Integer = -1
                For i As Integer = 0 To Items.Count - 1
                    If Object.Equals(Items(i), value) Then index = i : Exit For
                Next
                SelectedIndex = index
                If index < 0 AndAlso DropDownStyle <> ComboBoxStyle.DropDownList Then Text = Convert.ToString(value)
            End Set
        End Property

        Public Property StyleController As Object

    End Class

    Public Class CheckEdit
        Inherits CheckBox

        Public Sub New()
            Properties = New RepositoryItemCheckEdit()
            Properties.Attach(Me)
        End Sub

        Public ReadOnly Property Properties As RepositoryItemCheckEdit

        Public Property MenuManager As IDXMenuManager

        Public Property StyleController As Object

    End Class

End Namespace
