' Stand-in for the runner of the method bodies that DrameVel hides in an encrypted resource (ResourceStore,
' ActionRunner, StreamFactory): that resource is not in the first commit, so no hidden code runs. A call
' does nothing, and a caller that reads an answer gets its type's default (Nothing, False, 0): a licence,
' dongle or trial question is so answered no.
Friend NotInheritable Class ResourceStore
End Class

Friend NotInheritable Class ActionRunner

    Public Sub New(ByVal store As ResourceStore)
    End Sub

    ''' <summary>Runs nothing.</summary>
    Public Sub aty(ByVal stream As IO.Stream, ByVal token As String, ByVal args As Object())
    End Sub

    ''' <summary>Runs nothing.</summary>
    Public Sub Execute(ByVal stream As IO.Stream, ByVal token As String, ByVal args As Object())
    End Sub

    ''' <summary>Runs nothing; answers the default of the calling method's return type.</summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function bcy(ByVal stream As IO.Stream, ByVal token As String, ByVal args As Object()) As Object
        Dim caller As Reflection.MethodInfo = TryCast(New Diagnostics.StackFrame(1).GetMethod(), Reflection.MethodInfo)
        If caller IsNot Nothing AndAlso caller.ReturnType.IsValueType AndAlso caller.ReturnType IsNot GetType(Void) Then Return Activator.CreateInstance(caller.ReturnType)
        Return Nothing
    End Function

    ''' <summary>Runs nothing; answers the default of the asked type.</summary>
    Public Function aqp(ByVal stream As IO.Stream, ByVal token As String, ByVal args As Object(), ByVal types As Type(), ByVal arg4 As Object, ByVal arg5 As Object) As Object
        If types IsNot Nothing AndAlso types.Length > 0 AndAlso types(0).IsValueType Then Return Activator.CreateInstance(types(0))
        Return Nothing
    End Function

End Class

Friend NotInheritable Class StreamFactory

    ''' <summary>The encrypted resource is absent: there is no stream.</summary>
    Public Shared Function amo(ByVal source As IO.Stream, ByVal salt As Byte(), ByVal key As String) As IO.Stream
        Return Nothing
    End Function

End Class
