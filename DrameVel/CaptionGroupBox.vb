''' <summary>
''' Group box whose caption is a child Label. Use SetCaptionText, because setting Text would bring
''' back the native caption.
''' </summary>
Friend NotInheritable Class CaptionGroupBox
  Inherits GroupBox

#Region "Membres privés"

  Private m_lbTitle As Label

#End Region

  ''' <summary>
  ''' The base Text is cleared so the native caption is not drawn under the label at (7, 15).
  ''' </summary>
  Public Sub New()

    ' On masque le texte natif de la classe de base.
    ' -----------------------------------------------

    MyBase.Text = String.Empty

    ' Création du libellé ...
    '------------------------

    m_lbTitle = New Label
    m_lbTitle.AutoSize = True

    ' Positionnement par défaut du libellé en (7, 15)
    '------------------------------------------------

    m_lbTitle.Location = New Point(7, 15)

    ' Ajout dans les collections de la classe de base ...
    ' ---------------------------------------------------

    MyBase.Controls.Add(m_lbTitle)

  End Sub

#Region "Accesseurs"

  Public Function GetCaptionForeColor() As Color
    Return m_lbTitle.ForeColor
  End Function

  Public Sub SetCaptionForeColor(ByVal Value As Color)
    m_lbTitle.ForeColor = Value
    ' The base ForeColor is also set, so the box and children without their own colour match the
    ' caption.
    MyBase.ForeColor = Value
  End Sub

  Public Function GetCaptionFont() As Font
    Return m_lbTitle.Font
  End Function

  Public Sub SetCaptionFont(ByVal Value As Font)
    m_lbTitle.Font = Value
    ' The base Font is also set, so child controls without their own font follow it.
    MyBase.Font = Value
  End Sub

  Public Function GetCaptionText() As String
    Return m_lbTitle.Text
  End Function

  Public Sub SetCaptionText(ByVal Value As String)
    ' Only the label changes. The base Text stays empty.
    m_lbTitle.Text = Value
  End Sub

#End Region

End Class
