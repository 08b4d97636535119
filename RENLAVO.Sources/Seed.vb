' Stores metadata about entries in a zip archive read through the Ionic.Zip library. EntryRecord
' holds an entry's index, an offset, its file name and its uncompressed size. EntryIndex keeps
' such records in a dictionary keyed by integer, next to a central directory offset. EntryLocation
' pairs a name with a position and a length. These types only hold values; none of them reads the
' archive or fills the index.
Imports Ionic.Zip

Friend NotInheritable Class EntryRecord
#Region "Members"

#Region "Fields"
	Private _index As Integer
	Private _name As String
	Private _offset As Long
	Private _size As Long
#End Region

#Region "Constructors"

	''' <summary>
	''' The offset comes from the caller, while the name and the uncompressed size are read from the
	''' ZipEntry.
	''' </summary>
	Public Sub New(index As Integer, offset As Long, entry As ZipEntry)
		SetIndex(index)
		SetOffset(offset)
		SetName(entry.FileName)
		SetSize(entry.UncompressedSize)
	End Sub

#End Region

#Region "Properties"

	Public Function GetIndex() As Integer
		Return _index
	End Function

	Public Sub SetIndex(value As Integer)
		_index = value
	End Sub

	Public Function GetName() As String
		Return _name
	End Function

	Public Sub SetName(value As String)
		_name = value
	End Sub

	Public Function GetOffset() As Long
		Return _offset
	End Function

	Public Sub SetOffset(value As Long)
		_offset = value
	End Sub

	Public Function GetSize() As Long
		Return _size
	End Function

	Public Sub SetSize(value As Long)
		_size = value
	End Sub

#End Region

#Region "Methods"

	Public Overrides Function ToString() As String
		' The format arguments are index, offset, size and name, in that order.
		Return String.Format("\u{1547}:\u{16c9}:\u{17fb}", New Object() {GetIndex(), GetOffset(), GetSize(), GetName()})
	End Function

#End Region

#End Region
End Class

Friend NotInheritable Class EntryIndex
#Region "Members"

#Region "Fields"
	''' <summary>
	''' GetEntries returns this dictionary itself, so callers add and remove records in this one
	''' shared collection.
	''' </summary>
	Private ReadOnly _entries As Dictionary(Of Integer, EntryRecord)
	Private _centralDirectoryOffset As Long
#End Region

#Region "Constructors"

	Public Sub New()
		_entries = New Dictionary(Of Integer, EntryRecord)()
	End Sub

#End Region

#Region "Properties"

	Public Function GetEntries() As Dictionary(Of Integer, EntryRecord)
		Return _entries
	End Function

	Public Function GetCentralDirectoryOffset() As Long
		Return _centralDirectoryOffset
	End Function

#End Region

#End Region
End Class

''' <summary>
''' Built from plain values rather than from a ZipEntry, unlike EntryRecord.
''' </summary>
Friend NotInheritable Class EntryLocation
#Region "Members"

#Region "Fields"
	Private _name As String

	Private _position As Long

	Private _length As Long
#End Region

#Region "Constructors"
	Public Sub New(name As String, position As Long, length As Long)
		SetName(name)
		SetPosition(position)
		SetLength(length)
	End Sub
#End Region

#Region "Properties"

	Public Function GetName() As String
		Return _name
	End Function

	Public Sub SetName(value As String)
		_name = value
	End Sub

	Public Function GetPosition() As Long
		Return _position
	End Function

	Public Sub SetPosition(value As Long)
		_position = value
	End Sub

	Public Function GetLength() As Long
		Return _length
	End Function

	Public Sub SetLength(value As Long)
		_length = value
	End Sub

#End Region

#End Region
End Class
