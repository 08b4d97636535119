''' <summary>
''' Keeps one shared instance through SingletonBase, and its methods do no work of their own but
''' forward to ResourceLoader. Each method builds an argument array whose first element is the
''' instance itself, followed by any caller argument. It passes that array, the stream from
''' ResourceLoader.GetResourceStream and a string identifier to aty when no value comes back, or to
''' bcy or aqp when one does. A returned value is cast with DirectCast, so a mismatched type throws
''' InvalidCastException. The generic method also passes GetType(T) in a one-element type array.
''' Construction runs Initialize the same way, and none of the private fields is assigned anywhere
''' in the class's own code.
''' </summary>
Friend NotInheritable Class CacheHost
    Inherits RENLAVO.Utilities.Patterns.SingletonBase(Of CacheHost)

    Private ReadOnly mId As Integer
    Private ReadOnly mCache As Dictionary(Of CacheKey, Object)
    Private ReadOnly mAssembly As Reflection.Assembly
    Private ReadOnly mVersion As UShort

    Private mRecord As DataRecord
    Private mCounter As Integer
    Private mOptions As OptionFlags
    Private mTimestamp As DateTime
    Private mProgress As Integer

    Private Sub New()
        Initialize()
    End Sub

    Public Function InvokeTyped(Of T)(ByVal key As Long) As T
        Dim args As Object() = New Object(1) {}
        args(0) = Me
        args(1) = key
        Dim types As Type() = New Type(0) {}
        types(0) = GetType(T)
        Return DirectCast(ResourceLoader.GetInstance().aqp(ResourceLoader.GetResourceStream(), "6S0oD-n-Wm", args, types, Nothing, Nothing), T)
    End Function

    Public Function CheckFlag(ByVal flag As UInteger) As Boolean
        Dim args As Object() = New Object(1) {}
        args(0) = Me
        args(1) = flag
        Return DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Boolean)
    End Function

    Private Function GetHostAssembly() As Reflection.Assembly
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        Return DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Reflection.Assembly)
    End Function

    Private Sub ExecuteStep1()
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "/M/S.-n-Vk", args)
    End Sub

    Private Sub ExecuteStep2()
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "n1?7G-n-W(", args)
    End Sub

    Private Sub ExecuteStep3()
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "Rk66G-n-VT", args)
    End Sub

    Private Function CheckCondition1() As Boolean
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        Return DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Boolean)
    End Function

    Private Function CheckCondition2() As Boolean
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        Return DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Boolean)
    End Function

    Private Function CheckCondition3() As Boolean
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        Return DirectCast(ResourceLoader.GetInstance().bcy(ResourceLoader.GetResourceStream(), "", args), Boolean)
    End Function

    Private Sub ExecuteStep4()
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "74g,F-n-W]", args)
    End Sub

    Private Sub Initialize()
        Dim args As Object() = New Object(0) {}
        args(0) = Me
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "BIthi-n-XQ", args)
    End Sub

End Class
