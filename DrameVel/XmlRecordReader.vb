' Reads a fixed number of bytes starting at a stream position and parses them as one XML element,
' all inside the constructor. Callers then check HasFailed and use GetRoot, or ToDictionary, which
' flattens the root's attributes into name/value pairs. Parsing prohibits DTDs, sets no resolver
' and ignores whitespace.
Imports System.IO
Imports System.Xml

Friend NotInheritable Class XmlRecordReader
    Private m_ydsStream As BinaryReader
    Private m_streamStart As Int64
    Private m_streamLength As Int64
    Private m_reclen As Integer
    Private m_dataStartAt As Int64
    Private m_HasError As Boolean
    Private m_root As XElement = Nothing

    Public Sub New(stream As BinaryReader, streamStart As Int64, streamLength As Int64, len As Integer)
        Me.m_ydsStream = stream
        Me.m_streamStart = streamStart
        Me.m_streamLength = streamLength
        Me.m_reclen = len
        ' The bytes that ParseBuffer reads start at streamStart; streamLength is only stored.
        m_ydsStream.BaseStream.Seek(streamStart, SeekOrigin.Begin)
        m_dataStartAt = m_ydsStream.BaseStream.Length
        ParseBuffer()
    End Sub

    Public Function HasFailed() As Boolean
        Return Me.m_HasError
    End Function

    Public Function GetRoot() As XElement
        Return Me.m_root
    End Function

    Public Function ToDictionary() As Dictionary(Of String, Object)
        ' Reaching this branch means parsing failed, so callers get Nothing rather than an empty
        ' dictionary.
        If m_root Is Nothing Then
            Return Nothing
        Else
            Dim result As New Dictionary(Of String, Object)
            Dim xA As XAttribute

            For i As Integer = 0 To m_root.Attributes().Count - 1
                xA = m_root.Attributes.ElementAt(i)
                ' XName.ToString gives the plain local name for attributes without a namespace and
                ' the "{namespace}local" form otherwise. Attribute names are unique, so no key is
                ' overwritten.
                result(xA.Name.ToString()) = xA.Value
            Next

            Return result
        End If
    End Function

    Private Sub ParseBuffer()
        ' If the stream ends early, ReadBytes returns a shorter array. Write then throws, and
        ' since only the inner block catches exceptions, that exception leaves the constructor.
        Dim buffer As Byte() = m_ydsStream.ReadBytes(m_reclen)
        Dim stream As New MemoryStream

        Try
            stream.Write(buffer, 0, m_reclen)
            stream.Flush()
            stream.Position = 0

            Try
                Dim settings As New XmlReaderSettings With {
                    .DtdProcessing = DtdProcessing.Prohibit,
                    .XmlResolver = Nothing,
                    .IgnoreWhitespace = True
                }
                Using reader As XmlReader = XmlReader.Create(stream, settings)
                    ' XElement.Load throws on malformed XML; the Catch below turns that into
                    ' HasFailed = True with no root.
                    Me.m_root = XElement.Load(reader)
                End Using
                If Me.m_root Is Nothing Then
                    m_HasError = True
                    Return
                End If
            Catch
                m_HasError = True
                Return
            End Try

        Finally
            stream.Dispose()
        End Try

        ' Reached only after a root was loaded successfully.
        m_HasError = False
    End Sub

End Class
