' Reads a fixed number of bytes at a given stream offset and parses them as one XML element,
' exposing the root and its attributes. All of the work happens in the constructor, which seeks,
' records the stream length and loads, so callers only query the result. A failed parse sets the
' flag and leaves the document Nothing.
Imports System.IO

Friend NotInheritable Class XmlPayloadReader2
	Private _reader As BinaryReader
	Private _offset As Int64
	Private _length As Int64
	Private _size As Int32
	Private _streamLength As Int64
	Private _parseFailed As Boolean
	Private _document As XElement = Nothing

	Public Sub New(reader As BinaryReader, offset As Int64, length As Int64, size As Int32)
		Me._reader = reader
		Me._offset = offset
		Me._length = length
		Me._size = size
		Me._reader.BaseStream.Seek(offset, SeekOrigin.Begin)
		Me._streamLength = Me._reader.BaseStream.Length
		Me.LoadDocument()
	End Sub

	Public Function IsParseFailed() As Boolean
		Return Me._parseFailed
	End Function

	Public Function GetDocument() As XElement
		Return Me._document
	End Function

	Public Function GetAttributeMap() As Dictionary(Of String, Object)
		' The method returns Nothing, not an empty map, when no document was loaded.
		If Me._document Is Nothing Then Return Nothing
		Dim result As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

		For i As Int32 = 0 To Me._document.Attributes().Count() - 1
			Dim attr As XAttribute = Me._document.Attributes().ElementAt(i)
			' Attribute names become keys, and each value is stored as its string text.
			result(attr.Name.ToString) = attr.Value
		Next

		Return result
	End Function

	Private Sub LoadDocument()
		Dim data As Byte() = Me._reader.ReadBytes(Me._size)
		Dim stream As MemoryStream = New MemoryStream

		Try
			stream.Write(data, 0, Me._size)
			stream.Flush()
			stream.Position = 0

			Try
				Dim doc As XElement = XElement.Load(stream)
				Me._document = doc

				If Me._document Is Nothing Then
					Me._parseFailed = True
					Exit Sub
				End If

			Catch
				' Any exception from Load lands here; _document is still Nothing because the
				' assignment above never ran.
				Me._parseFailed = True
				Exit Sub
			End Try

		Finally
			stream.Dispose()
		End Try

		' This line is reached only after a successful load, and the Finally block has already
		' disposed the stream on every path.
		Me._parseFailed = False
	End Sub

End Class
