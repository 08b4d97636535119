''' <summary>
''' Sets out an object that reports whether it matches, yields a value as Object, and can be reset.
''' </summary>
Interface IEvaluator
    Function IsMatch() As Boolean
    Function GetValue() As Object
    Sub Reset()
End Interface
