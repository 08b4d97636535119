' Scans one MFT entry's attributes once at construction and keeps typed references to its file
' name, object ID and standard information attributes. Callers can then read these directly
' instead of searching the attribute collection themselves.
Namespace DiscUtils.Ntfs.Adapters
	Public Class MftEntryInfoAdapter
		Private ReadOnly _fileNameAttributes As List(Of FileNameAttribute)
		Private _entry As MasterFileTableEntry
		Private _objectIdAttribute As ObjectIdAttribute
		Private _standardInformationAttribute As StandardInformationAttribute

		Public Sub New(mft As MasterFileTableEntry)
			_fileNameAttributes = New List(Of FileNameAttribute)()
			Call Me.Initialize(mft)
		End Sub

		Public ReadOnly Property Entry As MasterFileTableEntry
			Get
				Return Me._entry
			End Get
		End Property

		''' <summary>
		''' Returns the file name attribute that came last in the entry's attribute order, or
		''' Nothing when the entry has none.
		''' </summary>
		Public ReadOnly Property FileNameAttribute As FileNameAttribute
			Get
				If Me._fileNameAttributes.Count > 0 Then
					Return Me._fileNameAttributes.Item(Me._fileNameAttributes.Count - 1)
				End If

				Return Nothing
			End Get
		End Property

		Public ReadOnly Property FileNameAttributes As List(Of FileNameAttribute)
			Get
				Return Me._fileNameAttributes
			End Get
		End Property

		Public ReadOnly Property ObjectIdAttribute As ObjectIdAttribute
			Get
				Return Me._objectIdAttribute
			End Get
		End Property

		Public ReadOnly Property StandardInformationAttribute As StandardInformationAttribute
			Get
				Return Me._standardInformationAttribute
			End Get
		End Property

		Private Sub Initialize(mft As MasterFileTableEntry)
			Me._entry = mft

			' Other attribute types are skipped. If ObjectId or StandardInformation appears more
			' than once, the last one wins, and DirectCast throws if an attribute's runtime class
			' does not match its reported type.
			For Each attribute As GenericAttribute In mft.Attributes

				Select Case attribute.AttributeType
					Case AttributeType.FileName
						Me._fileNameAttributes.Add(DirectCast(attribute, FileNameAttribute))
						Exit Select
					Case AttributeType.ObjectId
						Me._objectIdAttribute = DirectCast(attribute, ObjectIdAttribute)
						Exit Select
					Case AttributeType.StandardInformation
						Me._standardInformationAttribute = DirectCast(attribute, StandardInformationAttribute)
						Exit Select
				End Select
			Next
		End Sub
	End Class
End Namespace
