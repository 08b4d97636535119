Namespace Attributes
    ''' <summary>
    ''' The readable name of a field, read by reflection (ShellFolder, KnownFolder).
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field)>
    Public NotInheritable Class DisplayNameAttribute
        Inherits Attribute

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class
End Namespace
