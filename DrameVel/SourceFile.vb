''' <summary>
''' Class to hold information relating to an TELLEZA file that has been opened.
''' </summary>
Friend NotInheritable Class SourceFile

	Private ReadOnly _path As String
	Private _enabled As Boolean
	Private _label As String
	Private _owner As FileOwner
	Private _kind As FileKind

	Public Sub New(ByVal fileName As String)
		_owner = Nothing
		_kind = Nothing
		_path = fileName
		_kind = FileKind.Meta_File
	End Sub

	Public Function GetPath() As String
		Return _path
	End Function

	Public Function GetEnabled() As Boolean
		Return _enabled
	End Function

	Public Sub SetEnabled(ByVal value As Boolean)
		_enabled = value
	End Sub

	Public Function GetLabel() As String
		Return _label
	End Function

	Public Sub SetLabel(ByVal value As String)
		_label = value
	End Sub

	Public Function GetKind() As FileKind
		Return _kind
	End Function

	Public Sub SetKind(ByVal value As FileKind)
		_kind = value
	End Sub

	Public Function GetOwner() As FileOwner
		Return _owner
	End Function

	Public Sub SetOwner(ByVal value As FileOwner)
		_owner = value
	End Sub

	Public Function GetFileStem() As String
		Return IO.Path.GetFileNameWithoutExtension(_path)
	End Function
End Class
