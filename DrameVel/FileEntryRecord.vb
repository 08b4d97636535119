' Holds one record's fields read from a binary stream and turns them into an integer-keyed
' dictionary. ReadFrom seeks to the table's index offset and reads flags laid out by header
' version 3 or 4. It then visits each primary entry, seeking to the data offset plus the entry's
' minor value and storing a value chosen by its major code, 256 to 273. Some targets are fields
' here; others, such as the sizes, the text fields, the record kind and the message list, are
' inherited and shared with ToDictionary.
Imports System.IO

Friend NotInheritable Class FileEntryRecord
	Inherits RecordBase

	''' <summary>
	''' These start unset; ToDictionary adds a key only when the matching field has a value or
	''' non-empty text, so codes never read are simply absent.
	''' </summary>
	Private _primaryFlag As Boolean?
	Private _secondaryFlag As Boolean?
	Private _extendedFlag As Boolean?
	Private _title As String
	Private _revision As UInt16?
	Private _description As String
	Private _comment As String
	Private _rank As UInt16?
	Private _label As String
	Private _offset As Int64?
	Private _identifier As Guid?
	Private _size As Int64?

	Public Function GetPrimaryFlag() As Boolean?
		Return _primaryFlag
	End Function

	Public Function GetSecondaryFlag() As Boolean?
		Return _secondaryFlag
	End Function

	Public Function GetExtendedFlag() As Boolean?
		Return _extendedFlag
	End Function

	Public Function GetTitle() As String
		Return _title
	End Function

	Public Function GetRevision() As UInt16?
		Return _revision
	End Function

	Public Function GetDescription() As String
		Return _description
	End Function

	Public Function GetComment() As String
		Return _comment
	End Function

	Public Function GetRank() As UInt16?
		Return _rank
	End Function

	Public Function GetLabel() As String
		Return _label
	End Function

	Public Function GetOffset() As Int64?
		Return _offset
	End Function

	Public Function GetIdentifier() As Guid?
		Return _identifier
	End Function

	Public Function GetSize() As Int64?
		Return _size
	End Function

	Public Overrides Sub ReadFrom(reader As BinaryReader)
		Me.ReadRecord(reader)
	End Sub

	Public Overrides Function ToDictionary() As Dictionary(Of Int32, Object)
		' When ShouldSkip is set, callers get Nothing rather than an empty map.
		If Me.ShouldSkip() Then Return Nothing
		Dim result As Dictionary(Of Int32, Object) = New Dictionary(Of Int32, Object)

		' The primary and secondary flags are set only by ReadVersion3Flags, so keys 1 and 2 can
		' appear only for version-3 records, and then only when the read value is not Nothing.
		If Me.GetPrimaryFlag.HasValue Then
			result.Add(1, Me.GetPrimaryFlag)
		End If

		If Me.GetSecondaryFlag.HasValue Then
			result.Add(2, Me.GetSecondaryFlag)
		End If

		' Key 3 is the one field added unconditionally, even when GetRecordKind is Nothing.
		result.Add(3, Me.GetRecordKind())

		' The extended flag is set only by ReadVersion4Flags, so key 20 appears only for version-4
		' records.
		If Me.GetExtendedFlag.HasValue Then
			result.Add(20, Me.GetExtendedFlag)
		End If

		If Me.GetPrimarySize().HasValue Then
			result.Add(4, Me.GetPrimarySize())
		End If

		If Not String.IsNullOrEmpty(Me.GetTitle) Then
			result.Add(5, Me.GetTitle)
		End If

		If Me.GetRevision.HasValue Then
			result.Add(6, Me.GetRevision)
		End If

		If Not String.IsNullOrEmpty(Me.GetPrimaryText()) Then
			result.Add(7, Me.GetPrimaryText())
		End If

		If Not String.IsNullOrEmpty(Me.GetDescription) Then
			result.Add(8, Me.GetDescription)
		End If

		If Not String.IsNullOrEmpty(Me.GetSecondaryText()) Then
			result.Add(9, Me.GetSecondaryText())
		End If

		If Not String.IsNullOrEmpty(Me.GetComment) Then
			result.Add(10, Me.GetComment)
		End If

		If Me.GetRank.HasValue Then
			result.Add(11, Me.GetRank)
		End If

		If Me.GetSecondarySize().HasValue Then
			result.Add(12, Me.GetSecondarySize())
		End If

		If Not String.IsNullOrEmpty(Me.GetTextA()) Then
			result.Add(13, Me.GetTextA())
		End If

		If Not String.IsNullOrEmpty(Me.GetTextB()) Then
			result.Add(14, Me.GetTextB())
		End If

		If Not String.IsNullOrEmpty(Me.GetLabel) Then
			result.Add(15, Me.GetLabel)
		End If

		If Me.GetOffset.HasValue Then
			result.Add(16, Me.GetOffset)
		End If

		If Not String.IsNullOrEmpty(Me.GetTextC()) Then
			result.Add(17, Me.GetTextC())
		End If

		If Not String.IsNullOrEmpty(Me.GetTextD()) Then
			result.Add(18, Me.GetTextD())
		End If

		If Not String.IsNullOrEmpty(Me.GetTextE()) Then
			result.Add(19, Me.GetTextE())
		End If

		If Me.GetIdentifier.HasValue Then
			result.Add(21, Me.GetIdentifier)
		End If

		If Me.GetSize.HasValue Then
			result.Add(22, Me.GetSize)
		End If

		' Key 24 carries every per-entry message joined into one string; it is left out when the
		' table had no primary entries.
		If Me._messages.Count > 0 Then
			result.Add(24, BinaryValueReader.JoinStrings(Me._messages))
		End If


		Return result
	End Function

	Private Sub ReadRecord(reader As BinaryReader)
		Me.ReadHeaderFlags(reader, Me._table.GetHeader.GetVersion())
		Me.ReadEntries(reader, Me._table)
	End Sub

	Private Sub ReadHeaderFlags(reader As BinaryReader, version As Byte)
		reader.BaseStream.Seek(Me._table.GetIndexOffset, SeekOrigin.Begin)

		' Any version other than 3 or 4 reads no flags, leaving the record kind and all three flag
		' fields at their prior values.
		Select Case version
			Case 3
				Me.ReadVersion3Flags(reader)

			Case 4
				Me.ReadVersion4Flags(reader)

		End Select
	End Sub

	Private Sub ReadVersion3Flags(reader As BinaryReader)
		Me._primaryFlag = BinaryValueReader.ReadNullableBool(reader)
		Me._secondaryFlag = BinaryValueReader.ReadNullableBool(reader)
		Me._recordKind = reader.ReadInt32
	End Sub

	Private Sub ReadVersion4Flags(reader As BinaryReader)
		' Version 4 skips two bytes before the record kind, so the primary and secondary flags
		' stay unset for these records.
		reader.BaseStream.Seek(1, SeekOrigin.Current)
		reader.BaseStream.Seek(1, SeekOrigin.Current)
		Me._recordKind = reader.ReadInt32
		Me._extendedFlag = BinaryValueReader.ReadNullableBool(reader)
	End Sub

	Private Sub ReadEntries(reader As BinaryReader, table As ShellItemTable)
		For Each entry As VersionInfo In Me._table.GetPrimaryEntries
			' The value lives at the table's data offset plus the entry's minor value; for
			' example, data offset 4096 and minor 24 put the reader at byte 4120.
			reader.BaseStream.Seek(Me._table.GetDataOffset + entry.GetMinor, SeekOrigin.Begin)
			' The column-map entry found by the same major code is passed both to the string reads
			' and to the message formatter below.
			Dim entryFile As FileEntry = _columnMap.GetEntry(entry.GetMajor)
			Dim entryType As Int16 = entry.GetMajor

			' A code outside 256 to 273 sets no field. If a code repeats, the later entry
			' overwrites the earlier value.
			Select Case entryType
				Case 256
					Me._primarySize = reader.ReadInt64

				Case 257
					Me._title = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 258
					Me._revision = reader.ReadUInt16

				Case 259
					Me._primaryText = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 260
					Me._description = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 261
					Me._secondaryText = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 262
					Me._comment = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 263
					Me._rank = reader.ReadUInt16

				Case 264
					Me._secondarySize = reader.ReadInt64

				Case 265
					Me._textA = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 266
					Me._textB = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 267
					Me._label = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 268
					Me._offset = reader.ReadInt64

				Case 269
					Me._textC = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 270
					Me._textD = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 271
					Me._textE = BinaryValueReader.ReadString(reader, entry, entryFile)

				Case 272
					Me._identifier = BinaryValueReader.ReadGuid(reader)

				Case 273
					Me._size = reader.ReadInt64

			End Select

			' This is called once for every entry, matched or not, so the message list grows with
			' each primary entry.
			BinaryValueReader.AddFormattedMessage(Me._messages, entry, entryFile)
		Next
	End Sub

End Class
