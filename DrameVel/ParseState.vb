''' <summary>
''' Holds a file kind and a label, both set at construction. Each stays changeable through a plain
''' setter that does no checking, so either one can be null.
''' </summary>
Friend NotInheritable Class ParseState

    Private o_Context As FileKind
    Private str_Label As String

    Public Sub New(ByVal context As FileKind, ByVal label As String)
        SetContext(context)
        SetLabel(label)
    End Sub

    Public Function GetContext() As FileKind

        Return o_Context

    End Function

    Public Sub SetContext(ByVal context As FileKind)

        o_Context = context

    End Sub

    Public Function GetLabel() As String

        Return str_Label

    End Function

    Public Sub SetLabel(ByVal label As String)

        str_Label = label

    End Sub

End Class
