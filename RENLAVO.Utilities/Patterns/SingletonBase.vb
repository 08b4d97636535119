Namespace Patterns
    ''' <summary>
    ''' One lazily created instance of T per process. T may keep its constructor private: the
    ''' instance is made through reflection on first use of Instance.
    ''' </summary>
    Public Class SingletonBase(Of T As Class)

        Private Shared ReadOnly _instance As New Lazy(Of T)(Function() DirectCast(Activator.CreateInstance(GetType(T), True), T))

        Public Shared ReadOnly Property Instance As T
            Get
                Return _instance.Value
            End Get
        End Property
    End Class
End Namespace
