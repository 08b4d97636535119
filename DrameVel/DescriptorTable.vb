''' <summary>
''' Builds a fixed table of five entries, each made with a numeric id and a StringResources2 name,
''' configured, then handed to the inherited AddEntry in written order, with _entry reused as
''' scratch for every entry.
''' </summary>
Friend NotInheritable Class DescriptorTable
	Inherits RecordTable

	' Variables Locales
	Private _entry As FileEntry

	' Inicialización
	Public Sub New()

		MyBase.New(2)

		InitializeEntries()

	End Sub

	' Inicializa la clase
	' Crea los elementos de mapeo
	Private Sub InitializeEntries()

		_entry = New FileEntry(1S, StringResources2.GetString(-1982329722))
		_entry.SetBlock(ColumnKind.NVarChar)
		_entry.SetFlags(4)
		_entry.SetIndex(8)

		AddEntry(_entry)

		_entry = New FileEntry(2S, StringResources2.GetString(-1982329733))
		_entry.SetBlock(ColumnKind.NVarChar)
		_entry.SetFlags(12)
		_entry.SetIndex(8)

		AddEntry(_entry)

		_entry = New FileEntry(3S, StringResources2.GetString(-1982329751))
		_entry.SetBlock(ColumnKind.NVarChar)
		_entry.SetFlags(20)
		_entry.SetIndex(8)

		AddEntry(_entry)

		' Ids 256 and 257 take a third True argument, skip SetFlags and get SetIndex values of
		' 65536 and 1048576 instead of 8.
		_entry = New FileEntry(256S, StringResources2.GetString(-1982329446), True)
		_entry.SetBlock(ColumnKind.NText)
		_entry.SetIndex(65536)

		AddEntry(_entry)

		_entry = New FileEntry(257S, StringResources2.GetString(-1982329452), True)
		_entry.SetBlock(ColumnKind.Image)
		_entry.SetIndex(1048576)

		AddEntry(_entry)

	End Sub

End Class
