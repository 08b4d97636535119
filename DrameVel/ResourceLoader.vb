Imports System.Runtime.CompilerServices

''' <summary>
''' Helper class for working with resources.
''' </summary>
Friend Module ResourceLoader

	Private _store As ResourceStore
	<ThreadStatic> Private _stream As IO.Stream

	Public Function GetStreamKey() As String
		Return StringResources2.GetString(-1982316860)
	End Function

	Public Function GetResourceStream() As IO.Stream
		If _stream Is Nothing Then
			_stream = StreamFactory.amo(GetType(ResourceLoader).Assembly.GetManifestResourceStream("5ee5525ff9f64bc0952cb96952c08a9b"), New Byte() {}, GetStreamKey())
		End If
		Return _stream
	End Function

	Friend Sub Apply(ByVal runner As ActionRunner)

		Dim types(0) As Object
		types(0) = runner

		GetInstance().aty(GetResourceStream(), "", types)
	End Sub

	<MethodImpl(MethodImplOptions.Synchronized)>
	Public Function GetInstance() As ActionRunner
		Dim created As Boolean
		If _store Is Nothing Then
			_store = New ResourceStore()
			created = True
		End If
		Dim runner As New ActionRunner(_store)
		If created Then
			Apply(runner)
		End If
		Return runner
	End Function
End Module
