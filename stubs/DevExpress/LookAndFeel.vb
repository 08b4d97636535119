' Stand-in for DevExpress WinForms (not served): look-and-feel and skins as plain settable state, coloured from the Windows system colours.

Namespace LookAndFeel

    ''' <summary>
    ''' The chosen skin and palette. Default is the application-wide one; a control's own follows it
    ''' while UseDefaultLookAndFeel is set. There is no skin engine: the choice is kept and announced.
    ''' </summary>
    Public Class UserLookAndFeel

        ''' <summary>Palette names the palette bar item offers.</summary>
        Friend Shared ReadOnly PaletteNames As String() = {"Default", "Light", "Dark"}

        Private Shared ReadOnly _default As New UserLookAndFeel()

        Private _skinName As String = String.Empty
        Private _paletteName As String = PaletteNames(0)

        Public Event StyleChanged As EventHandler

        Friend Sub New()
        End Sub

        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                Return _default
            End Get
        End Property

        Public Property UseDefaultLookAndFeel As Boolean = True

        Public ReadOnly Property ActiveSvgPaletteName As String
            Get
                If UseDefaultLookAndFeel AndAlso Me IsNot _default Then Return _default.ActiveSvgPaletteName
                Return _paletteName
            End Get
        End Property

        Friend ReadOnly Property SkinName As String
            Get
                If UseDefaultLookAndFeel AndAlso Me IsNot _default Then Return _default.SkinName
                Return _skinName
            End Get
        End Property

        Public Sub SetSkinStyle(skinName As String, paletteName As String)
            _skinName = skinName
            _paletteName = paletteName
            OnStyleChanged()
        End Sub

        Friend Sub OnStyleChanged()
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace

Namespace Skins

    Public NotInheritable Class CommonSkins

        Public Const SkinTextBorder As String = "TextBorder"

        Private Sub New()
        End Sub

        Public Shared Function GetSkin(lookAndFeel As UserLookAndFeel) As Skin
            Return New Skin()
        End Function

    End Class

    ''' <summary>Every skin colour is the matching Windows system colour.</summary>
    Public Class Skin

        Public ReadOnly Property Colors As SkinColors = New SkinColors()

        Default Public ReadOnly Property Item(elementName As String) As SkinElement
            Get
                Return New SkinElement()
            End Get
        End Property

    End Class

    Public Class SkinColors

        Default Public ReadOnly Property Item(colorName As String) As Color
            Get
                Return SystemColors.ControlText
            End Get
        End Property

    End Class

    Public Class SkinElement
        Public ReadOnly Property Border As SkinBorder = New SkinBorder()
    End Class

    Public Class SkinBorder

        Public ReadOnly Property All As Color
            Get
                Return SystemColors.ControlDark
            End Get
        End Property

    End Class

End Namespace
