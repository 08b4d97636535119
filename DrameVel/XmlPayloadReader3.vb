''' <summary>
''' Reads an XML document from a slice of a binary stream. The constructor stores the reader and
''' bounds, seeks to start and parses _size bytes at once. Callers should check HasParseFailed
''' before using GetXmlRoot or ToDictionary. ToDictionary converts the root's child elements through
''' XmlValueConverter.
''' </summary>
Friend NotInheritable Class XmlPayloadReader3

  ' 
  ' source and position
  Dim _reader As System.IO.BinaryReader
  Dim _start As Long
  Dim _length As Long

  Dim _size As Integer
  Dim _streamLength As Long
  Dim _hasFailed As Boolean
  Dim _root As XElement = Nothing

  '
  ' load item and encoding from data
  Public Sub New(postream As Global.System.IO.BinaryReader, start As Long, length As Long, size As Integer)
    MyBase.New()

    ' set
    Me._reader = postream
    Me._start = start
    Me._length = length
    Me._size = size

    ' load stream 
    Me._reader.BaseStream.Seek(start, IO.SeekOrigin.Begin)

    Me._streamLength = Me._reader.BaseStream.Length

    ' plist 
    Me.LoadXml()

  End Sub
  '
  ' parse failed 
  Public Function HasParseFailed() As Boolean
    Return Me._hasFailed

  End Function
  '
  ' return the xml
  Public Function GetXmlRoot() As XElement
    Return Me._root

  End Function
  '
  ' output 
  Public Function ToDictionary() As Dictionary(Of String, Object)

    ' check xml
    If Me._root Is Nothing Then
      ' A failed or empty parse yields Nothing rather than an empty dictionary.
      Return Nothing

    End If

    ' get dic 
    Dim une As New Dictionary(Of String, Object)
    ' Only the root's child elements are passed, so the root element itself adds no entry.
    XmlValueConverter.ReadXmlDictionary(une, Me._root.Elements)

    ' done 
    Return une

  End Function
  '
  ' 
  Private Sub LoadXml()

    ' read 
    Dim output() As Byte = Me._reader.ReadBytes(Me._size)
    Using data As New IO.MemoryStream()

      ' write 
      data.Write(output, 0, Me._size)
      data.Flush()
      ' The stream is rewound so the XmlReader parses from the first copied byte.
      data.Position = 0

      ' load 
      Try
        ' DTDs are parsed, but with no resolver external entities are not fetched, and entity
        ' expansion is limited to 10,000,000 characters.
        Dim settings As New System.Xml.XmlReaderSettings With {
          .DtdProcessing = System.Xml.DtdProcessing.Parse,
          .MaxCharactersFromEntities = 10000000,
          .IgnoreWhitespace = True,
          .XmlResolver = Nothing}
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(data, settings)
          ' Any parse exception is caught below, which sets _hasFailed and leaves _root as
          ' Nothing.
          Dim xk As XElement = XElement.Load(reader)

          ' load data 
          Me._root = xk
        End Using
      Catch
        ' set 
        Me._hasFailed = True

        ' done 
        Exit Sub

      End Try

    End Using

    ' set
    _hasFailed = _root Is Nothing

    ' exit 
    Exit Sub

  End Sub
End Class
