' User control showing a caption with a horizontal line under it, both colored from the current
' DevExpress skin. The constructor applies the skin colors and subscribes to global style changes,
' and each change reapplies them. The Disposed handler unsubscribes so the static event stops
' referencing the control.
Option Compare Binary
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins

Friend NotInheritable Class SeparatorLabel

#Region "Core"

    Public Sub New()

        InitializeComponent()

        ' The handler is added here and removed in _Disposed; without that removal the global
        ' look-and-feel would keep calling a disposed control.
        AddHandler UserLookAndFeel.Default.StyleChanged,
            AddressOf _Default_StyleChanged

        'Set the colors on load
        SetColor(UserLookAndFeel.Default)

        CaptionLabel.Location = New Point(0, 0)
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        TabStop = False
    End Sub

#End Region

#Region "Color from Dev Express with settings..."
    'Color from Dev Express with settings...

    Private _lineColor As Color = Color.Gainsboro

    ''' <summary>
    ''' Filled from the skin but only exposed through GetForeColor; the caption's ForeColor is set
    ''' separately in SetColor.
    ''' </summary>
    Private _labelColor As Color

    Public Function GetForeColor() As Color
        Return _labelColor
    End Function

    Public Sub SetForeColor(labelColor As Color)
        _labelColor = labelColor
    End Sub

    <EditorBrowsable(EditorBrowsableState.Always)>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    <Bindable(True)>
    Public Overrides Property Text As String
        Get
            ' Reads from the caption, so the value set through CaptionLabel directly is returned
            ' too.
            _text = CaptionLabel.Text
            Return _text
        End Get
        Set
            _text = Value
            CaptionLabel.Text = _text
        End Set
    End Property

    Dim _text As String

    Public Overrides Property Font As Font
        Get
            _font = CaptionLabel.Font
            Return _font
        End Get
        Set
            _font = Value
            CaptionLabel.Font = _font
        End Set
    End Property

    Dim _font As Font

    'Here are the details of these classes - https://docs.devexpress.com/WindowsForms/1847/common-features/skinning/default-skins/web-skins#Highlight_skin_elements
    Private Sub SetColor(ByVal lookAndFeel As UserLookAndFeel)

        Dim skin As Skin = CommonSkins.GetSkin(lookAndFeel)

        Me.CaptionLabel.ForeColor = skin.Colors.Item(StringResources2.GetString(-1982285346))

        SetForeColor(skin.Colors.Item(StringResources2.GetString(-1982285375)))

        Dim element As SkinElement = skin(CommonSkins.SkinTextBorder)
        ' Only the field changes, with no Invalidate call, so the new line color appears on the
        ' next paint.
        _lineColor = element.Border.All

    End Sub

    Private Sub _Default_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim LookAndFeel As UserLookAndFeel = CType(sender, UserLookAndFeel)
        SetColor(LookAndFeel)
    End Sub

    Private Sub _Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler UserLookAndFeel.Default.StyleChanged, AddressOf _Default_StyleChanged
    End Sub

#End Region

#Region "Paint"

    Private Sub DrawSeparatorLine(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The line sits 5 pixels below the caption's bottom; a caption at top 0 with height 13
        ' gives y = 18.
        Dim horizontalLineYPosition As Integer = CaptionLabel.Top + CaptionLabel.Height + 5

        Dim myPen As New Pen(_lineColor)

        Using g As Graphics = Me.CreateGraphics()
            ' The line spans the full current width of the control, from x = 0 to Me.Width.
            g.DrawLine(myPen, New Point(0, horizontalLineYPosition), New Point(Me.Width, horizontalLineYPosition))
        End Using
        myPen.Dispose()
    End Sub


#End Region

End Class
