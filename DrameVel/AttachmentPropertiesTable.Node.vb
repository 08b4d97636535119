' Loads one record of sizes, a modification time, a label and a data blob from a binary stream and
' turns it into a keyed dictionary. ReadFrom reads the fixed header at the owner's index offset,
' then reads each primary entry at the owner's data offset plus that entry's minor value.
' BuildDictionary then maps the results to keys 1 to 5, with the collected names at key 0.
' ReadFrom must run first, or BuildDictionary sees default values.
Imports System.IO
Imports RENLAVO.Utilities

#Region " Row "
Partial Friend NotInheritable Class FileTimeRecord
	Inherits BinaryRecordBase
	Implements IBlobMetadata

	Public Sub New(ByVal itemTable As ShellItemTable, ByVal recordTable As RecordTable)
		MyBase.New(itemTable, recordTable)
	End Sub

	Private _size As Long
	Private _optionalSize As Nullable(Of Long)
	Private _modified As Nullable(Of DateTime)
	Private _label As String
	Private _data As Byte()

	Public Function GetSize() As Long Implements IBlobMetadata.GetSize
		Return _size
	End Function

	Public Function GetOptionalSize() As Nullable(Of Long) Implements IBlobMetadata.GetOptionalSize
		Return _optionalSize
	End Function

	Public Function GetModified() As Nullable(Of DateTime) Implements IBlobMetadata.GetModified
		Return _modified
	End Function

	Public Function GetLabel() As String Implements IBlobMetadata.GetLabel
		Return _label
	End Function

	Public Function GetData() As Byte() Implements IBlobMetadata.GetData
		Return _data
	End Function

	Public Overrides Sub ReadFrom(ByVal reader As BinaryReader)
		ReadRecord(reader)
	End Sub

	Public Overrides Function BuildDictionary() As Dictionary(Of Integer, Object)
		' A flagged record yields Nothing. Otherwise the size is always present, and the nullable
		' or reference values are added only when set.
		If IsFlagged() Then
			Return Nothing
		Else
			Dim dict As New Dictionary(Of Integer, Object)
			dict.Add(1, GetSize())
			If GetOptionalSize().HasValue Then
				dict.Add(2, GetOptionalSize())
			End If
			If GetModified().HasValue Then
				dict.Add(3, GetModified())
			End If
			If GetLabel() IsNot Nothing Then
				dict.Add(4, GetLabel())
			End If
			If GetData() IsNot Nothing Then
				dict.Add(5, GetData())
			End If
			If Names.Count > 0 Then dict.Add(0, JoinNames(Names))
			Return dict
		End If
	End Function

	Private Sub ReadRecord(ByVal reader As BinaryReader)
		ReadHeader(reader, Owner.GetHeader().GetVersion())
		ReadEntries(reader, Owner)
	End Sub

	Private Sub ReadHeader(ByVal reader As BinaryReader, ByVal recordType As Byte)
		reader.BaseStream.Seek(Owner.GetIndexOffset(), SeekOrigin.Begin)
		' Only header version 3 carries the three values; other versions leave the size at 0 and
		' the optional fields empty.
		Select Case recordType
			Case 3
				ReadTimes(reader)
		End Select
	End Sub

	Private Sub ReadTimes(ByVal reader As BinaryReader)
		' Three consecutive Int64 values in this order. Once they are read, the optional size
		' always has a value, so key 2 is then always written.
		_size = reader.ReadInt64()
		_optionalSize = New Nullable(Of Long)(reader.ReadInt64())
		_modified = New Nullable(Of DateTime)(DateConverter.FromFiletime(reader.ReadInt64()))
	End Sub

	Private Sub ReadEntries(ByVal reader As BinaryReader, ByVal table As ShellItemTable)
		For Each entry As VersionInfo In Owner.GetPrimaryEntries()
			reader.BaseStream.Seek(Owner.GetDataOffset() + entry.GetMinor(), SeekOrigin.Begin)
			Dim entryInfo As FileEntry = Context.GetEntry(entry.GetMajor())
			' Major 256 fills the label and 257 fills the data; every entry, including any others,
			' still adds its message to Names.
			Select Case entry.GetMajor()
				Case 256
					_label = BinaryValueReader.ReadString(reader, entry, entryInfo)
				Case 257
					_data = BinaryValueReader.ReadBytes(reader, entry, entryInfo)
			End Select
			BinaryValueReader.AddFormattedMessage(Names, entry, entryInfo)
		Next
	End Sub
End Class
#End Region
