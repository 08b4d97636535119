' Stand-in for DevExpress WinForms (not served): forms, message box, buttons, panels, labels, image box and progress bar on Form, MessageBox, Button, Panel, Label, PictureBox and ProgressBar.

Namespace XtraEditors

    Public Enum FormShowMode
        [Default] = 0
        AfterInitialization
    End Enum

    Public Enum FormBorderEffect
        None = 0
    End Enum

    Public Enum AnimationMode
        [Default] = 0
        DisableAll
    End Enum

    Public Enum FilterEditorViewMode
        VisualAndText = 0
    End Enum

    Public Enum FilterCriteriaDisplayStyle
        Visual = 0
    End Enum

    Public Enum SvgImageSizeMode
        Squeeze = 0
    End Enum

    Public Enum DropDownArrowStyle
        [Default] = 0
        Hide
    End Enum

    ''' <summary>Application-wide settings; skins and animations are not drawn by the stand-in.</summary>
    Public NotInheritable Class WindowsFormsSettings

        Private Sub New()
        End Sub

        Public Shared Property UseAdvancedTextEdit As DefaultBoolean

        Public Shared Property AnimationMode As AnimationMode

        Public Shared Sub EnableFormSkins()
        End Sub

    End Class

    Public NotInheritable Class XtraMessageBox

        Private Sub New()
        End Sub

        ''' <summary>Kept; the system message box places its buttons itself.</summary>
        Public Shared Property ButtonsAlignment As HorizontalAlignment

        ''' <summary>Set by tests only: answers each box (text, caption, buttons) in place of the user.</summary>
        Public Shared Property Answer As Func(Of String, String, MessageBoxButtons, DialogResult)

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            If Answer IsNot Nothing Then Return Answer(text, caption, buttons)
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            If Answer IsNot Nothing Then Return Answer(text, caption, buttons)
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function

    End Class

    Public Class FormIconOptions
        Public Property SvgImage As SvgImage
    End Class

    Public Class XtraForm
        Inherits Form

        ''' <summary>When the form appears; a Windows Forms form is shown once it is initialized.</summary>
        Protected Overridable ReadOnly Property ShowMode As FormShowMode
            Get
                Return FormShowMode.Default
            End Get
        End Property

        Public ReadOnly Property IconOptions As FormIconOptions = New FormIconOptions()

        Public ReadOnly Property Appearance As AppearanceObject = New AppearanceObject()

        Public Property FormBorderEffect As FormBorderEffect

        ''' <summary>Set by tests only: called with each form once it is shown, to fill it in and close it.</summary>
        Public Shared Property ShownHook As Action(Of XtraForm)

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            ShownHook?.Invoke(Me)
        End Sub

    End Class

    ''' <summary>A user control whose look-and-feel announces the application-wide style changes.</summary>
    Public Class XtraUserControl
        Inherits UserControl

        Public ReadOnly Property LookAndFeel As UserLookAndFeel = New UserLookAndFeel()

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            AddHandler UserLookAndFeel.Default.StyleChanged, AddressOf DefaultStyleChanged
        End Sub

        Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
            RemoveHandler UserLookAndFeel.Default.StyleChanged, AddressOf DefaultStyleChanged
            MyBase.OnHandleDestroyed(e)
        End Sub

        Private Sub DefaultStyleChanged(sender As Object, e As EventArgs)
            If LookAndFeel.UseDefaultLookAndFeel Then LookAndFeel.OnStyleChanged()
        End Sub

    End Class

    Public Class SimpleButton
        Inherits Button

        Public Property StyleController As Object

    End Class

    ''' <summary>A panel with a single border unless NoBorder is chosen, and a settable background.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _borderStyle As BorderStyles

        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            AddHandler Appearance.Changed, Sub() If Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject = New AppearanceObject()

        Public ReadOnly Property LookAndFeel As UserLookAndFeel = New UserLookAndFeel()

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class LabelControl
        Inherits Label

        Public Sub New()
            AddHandler Appearance.Changed, Sub() If Appearance.Font IsNot Nothing Then Font = Appearance.Font
        End Sub

        Public ReadOnly Property Appearance As AppearanceObject = New AppearanceObject()

        Public Property StyleController As Object

    End Class

    ''' <summary>Holds a vector image; with no vector renderer it shows its background only.</summary>
    Public Class SvgImageBox
        Inherits PictureBox

        Public Property SvgImage As SvgImage

        Public Shadows Property SizeMode As SvgImageSizeMode

        Public ReadOnly Property LookAndFeel As UserLookAndFeel = New UserLookAndFeel()

    End Class

    ''' <summary>A button that opens its popup menu below itself when clicked.</summary>
    Public Class DropDownButton
        Inherits Button

        Public Property DropDownArrowStyle As DropDownArrowStyle

        Public Property DropDownControl As Object

        Public Property MenuManager As IDXMenuManager

        Public Property StyleController As Object

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Dim menu = TryCast(DropDownControl, XtraBars.PopupMenu)
            If menu IsNot Nothing Then menu.Show(PointToScreen(New Point(0, Height)))
        End Sub

    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar

        Public Property Position As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property

    End Class

End Namespace
