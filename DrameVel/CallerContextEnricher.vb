' A Serilog enricher that tags each log event with the nearest calling method. Enrich asks
' CallerProperty for a property whose value comes from GetCallerValue, which walks the current
' stack outward and formats the first frame outside this class and outside four type-name
' prefixes, or returns fallback text when no frame qualifies. AddPropertyIfAbsent leaves an
' existing property of that name untouched.
Imports Serilog.Core
Imports Serilog.Events

Friend NotInheritable Class CallerContextEnricher
  Implements ILogEventEnricher

  Public Sub Enrich(logEvent As LogEvent, propertyFactory As ILogEventPropertyFactory) Implements ILogEventEnricher.Enrich
    logEvent.AddPropertyIfAbsent(CallerProperty(propertyFactory))
  End Sub

  Private Function CallerProperty(propertyFactory As ILogEventPropertyFactory) As LogEventProperty
    Dim CallerValue As String = GetCallerValue()
    Return propertyFactory.CreateProperty(StringResources2.GetString(-1982297116), CallerValue)
  End Function

  Private Function GetCallerValue() As String
    Dim Stack As New StackTrace()

    ' Starts at 1 to skip this method's own frame; Enrich and CallerProperty are dropped by the
    ' type check below.
    For i As Integer = 1 To Stack.FrameCount - 1
      Dim Method As Reflection.MethodBase = Stack.GetFrame(i).GetMethod()
      If Method Is Nothing Then Continue For
      If Method.DeclaringType Is GetType(CallerContextEnricher) Then Continue For
      If IsSystemMethods(Method) Then Continue For
      Return String.Format(StringResources2.GetString(-1982297335), Method.DeclaringType?.FullName, Method.Name)
    Next

    Return StringResources2.GetString(-1982332781)
  End Function

  Private Function IsSystemMethods(method As Reflection.MethodBase) As Boolean
    If method.DeclaringType.FullName.StartsWith(StringResources2.GetString(-1982297337)) Then Return True
    If method.DeclaringType.FullName.StartsWith(StringResources2.GetString(-1982297292)) Then Return True
    If method.DeclaringType.FullName.StartsWith(StringResources2.GetString(-1982297267)) Then Return True
    Return method.DeclaringType.FullName.StartsWith(StringResources2.GetString(-1982297227))
  End Function
End Class
