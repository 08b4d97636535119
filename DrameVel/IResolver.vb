''' <summary>
''' Contract with one method that returns an IEvaluator.
''' </summary>
Friend Interface IResolver

    Function Resolve() As IEvaluator

End Interface
