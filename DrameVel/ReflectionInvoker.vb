''' <summary>
''' Passes the status flags as the only argument to a ResourceLoader instance call and returns its
''' result cast to Boolean.
''' </summary>
Friend NotInheritable Class ReflectionInvoker

    Friend Shared Function InvokeBooleanCheck(flags As StatusFlags) As Boolean
        Dim args(0) As Object
        args(0) = flags
        Dim result As Boolean = DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Boolean)
        Return result
    End Function

End Class
