Imports System.IO

Namespace Shell

#Region "Block00"

	''' <summary>
	''' Blocks in this file that read nothing past the common header share this shape: any exception
	''' from the base read is swallowed and only marks the block invalid, so parsing of later items
	''' can go on.
	''' </summary>
	Public Class HiddenItemBlock00
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block0E"

	Public Class HiddenItemBlock0E
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block10"

	Public Class HiddenItemBlock10
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block13"

	Public Class HiddenItemBlock13
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block14"

	Public Class HiddenItemBlock14
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block16"

	Public Class HiddenItemBlock16
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block17"

	Public Class HiddenItemBlock17
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block19"

	Public Class HiddenItemBlock19
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block1A"

	Public Class HiddenItemBlock1A
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block1B"

	Public Class HiddenItemBlock1B
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block1D"

	Public Class HiddenItemBlock1D
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block1E"

	Public Class HiddenItemBlock1E
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block21"

	Public Class HiddenItemBlock21
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block25"

	Public Class HiddenItemBlock25
		Inherits HiddenItem

		''' <summary>
		''' Setting any of these properties only replaces the stored value; nothing is written back
		''' to the stream.
		''' </summary>
		Private _time1 As Date
		Public Property UnknownTime1 As Date
			Get
				Return _time1
			End Get
			Set(value As Date)
				_time1 = value
			End Set
		End Property

		Private _time2 As Date
		Public Property UnknownTime2 As Date
			Get
				Return _time2
			End Get
			Set(value As Date)
				_time2 = value
			End Set
		End Property

		Private _time3 As Date
		Public Property UnknownTime3 As Date
			Get
				Return _time3
			End Get
			Set(value As Date)
				_time3 = value
			End Set
		End Property

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				' The common header is read before the fields that follow it in the stream.
				MyBase.ReadFrom(reader)

				' Int32: Unknown (32)
				reader.ReadInt32()

				' Int64: Unknown (64)
				_time1 = DateConverter.FromFiletime(reader.ReadInt64)

				' Int64: Unknown (64)
				_time2 = DateConverter.FromFiletime(reader.ReadInt64)

				' if Win10: Int64: Unknown (64)
				If Version = ShellItemVersion.Win10 Then
					' Only Win10 items read a third timestamp; for other versions _time3 keeps the
					' default Date value.
					_time3 = DateConverter.FromFiletime(reader.ReadInt64)
				End If

				' The stream should be pushed to here
				' UInt16: Offset Last
				reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
				' The seek above always lands on the last two bytes of the block, whatever the
				' fields before it consumed, so the Win10-only timestamp does not shift this read.
				' With BlockOffset 100 and BlockSize 40 it reads bytes 138 and 139.
				OffsetCheck = reader.ReadUInt16

			Catch
				' A short stream or a failed seek lands here. Fields read before the failure keep
				' their values and the stream is not moved back, so IsValid should be checked
				' before the timestamps are trusted.
				Me.IsValid = False

			End Try


		End Sub

	End Class

#End Region

#Region "Block26"

	''' <summary>
	''' Unlike Block25, the third timestamp is read for every version, so every item of this type
	''' must be long enough to hold it or the whole block is marked invalid.
	''' </summary>
	Public Class HiddenItemBlock26
		Inherits HiddenItem

		Private _time1 As Date
		Public Property UnknownTime1 As Date
			Get
				Return _time1
			End Get
			Set(value As Date)
				_time1 = value
			End Set
		End Property

		Private _time2 As Date
		Public Property UnknownTime2 As Date
			Get
				Return _time2
			End Get
			Set(value As Date)
				_time2 = value
			End Set
		End Property

		Private _time3 As Date
		Public Property UnknownTime3 As Date
			Get
				Return _time3
			End Get
			Set(value As Date)
				_time3 = value
			End Set
		End Property

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

				' Int32: Unknown (32)
				reader.ReadInt32()

				' Int64: Unknown (64)
				_time1 = DateConverter.FromFiletime(reader.ReadInt64)

				' Int64: File Time(64)
				_time2 = DateConverter.FromFiletime(reader.ReadInt64)

				' Int64: Version 1: 00 00 00 00 00 00 00 00, Version: 7: File Time(64)
				UnknownTime3 = DateConverter.FromFiletime(reader.ReadInt64)

				' UInt16: Version 7: Offset Last (at least two bytes before the end of the item)
				' All entries form this point on end right here.

				' The stream should be pushed to here
				' UInt16: Offset Last
				reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
				' The offset is always taken from the final two bytes of the block, so any bytes
				' between the third timestamp and the end are skipped unread.
				OffsetCheck = reader.ReadUInt16

			Catch
				Me.IsValid = False

			End Try


		End Sub

	End Class

#End Region

#Region "Block29"

	Public Class HiddenItemBlock29
		Inherits HiddenItem

		' Identified as a known Block, but the contents are scanty of any real data
		' Might be relegated to actually being a recognized Empty Block if all the
		' important are contents really is nothing.


		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				' Only the common header and the trailing offset are read for this block.
				MyBase.ReadFrom(reader)

				' Jumps straight to the final two bytes and skips the block body unread.
				' SeekOrigin.Begin makes BlockOffset an absolute stream position; with BlockOffset
				' 100 and BlockSize 40 the read covers bytes 138 and 139.
				reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
				OffsetCheck = reader.ReadUInt16

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockDocFindData (CLSID_LinkDocument)"

	Public Class HiddenItemBlockDocFindData
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockIdFolderEx"

	Public Class HiddenItemBlockIdFolderEx
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block Junction"

	Public Class HiddenItemBlockJunction
		Inherits HiddenItem

		' Identified as a known Block, but the contents are scanty of any real data
		' Might be relegated to actually being a recognized Empty Block if all the
		' important are contents really is nothing.


		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block Strange type of file with a date in the name"

	Public Class HiddenItemBlockNavigateMarker
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Block ParentFolder(0x19)"

	Public Class HiddenItemBlockParentFolder
		Inherits HiddenItem

		' Identified as a known Block, but the contents are scanty of any real data
		' Might be relegated to actually being a recognized Empty Block if all the
		' important are contents really is nothing.


		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockPersonalized"

	Public Class HiddenItemBlockPersonalized
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "REcycle bin Path (Win XP)"

	Public Class HiddenItemBlockRecycle
		Inherits HiddenItem

		' Identified as a known Block, but the contents are scanty of any real data
		' Might be relegated to actually being a recognized Empty Block if all the
		' important are contents really is nothing. 


		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "Recycle Bin (Win 10)"

	Public Class HiddenItemBlockRecycleBinOriginal
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

	Public Class HiddenItemBlockRecycleBindData
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockStartPaneData"

	Public Class HiddenItemBlockStartPaneData
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockUrlFragment"

	Public Class HiddenItemBlockUrlFragment
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

#Region "BlockUrlQuery"

	Public Class HiddenItemBlockUrlQuery
		Inherits HiddenItem

		Public Overrides Sub ReadFrom(reader As BinaryReader)

			Try
				MyBase.ReadFrom(reader)

			Catch
				Me.IsValid = False

			End Try

		End Sub

	End Class

#End Region

End Namespace
