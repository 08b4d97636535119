' Wraps an attribute-list attribute: its whole content is read into memory and parsed once in the
' constructor, and Entries exposes the parsed records.
Imports RENLAVO.Utilities.DiscUtils.Ntfs
Namespace DiscUtils.Ntfs
	Public NotInheritable Class AttributeListAttribute
		Inherits GenericAttribute

		Private ReadOnly _attributeList As AttributeList

		Public Sub New(record As AttributeRecord)
			MyBase.New(record)
			Dim attrListBuffer As Byte() = Utilities.ReadAll(Me.Content)
			Me._attributeList = New AttributeList()
			Me._attributeList.ReadFrom(attrListBuffer, 0)
		End Sub

		Public ReadOnly Property Entries As ICollection(Of AttributeListEntry)
			Get
				' A fresh list is built on each access, so changes to the returned collection
				' never reach the parsed records.
				Dim result As List(Of AttributeListEntry) = New List(Of AttributeListEntry)()

				For Each record As AttributeListRecord In Me._attributeList
					result.Add(New AttributeListEntry(record))
				Next

				Return result
			End Get
		End Property

	End Class
End Namespace
