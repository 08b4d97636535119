Imports DevExpress.XtraEditors

''' <summary>
''' Holds the form border effect
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class BorderEffectHolder

    ''' <summary>
    ''' Current border effect
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_border_effect As FormBorderEffect

    ''' <summary>
    ''' The shared constructor sets None before the first Get or Set call.
    ''' </summary>
    Shared Sub New()
        SetBorderEffect(FormBorderEffect.None)
    End Sub

    Public Shared Function GetBorderEffect() As FormBorderEffect
        Return m_border_effect
    End Function

    ''' <summary>
    ''' This is shared state without a lock, so the last value set applies everywhere.
    ''' </summary>
    Public Shared Sub SetBorderEffect(ByVal border_effect As FormBorderEffect)
        m_border_effect = border_effect
    End Sub

End Class
