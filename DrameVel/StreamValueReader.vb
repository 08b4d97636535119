''' <summary>
''' Reads one value from a stream laid out as a header, a trailer, an offset table and a root
''' object. The root object is decoded as data, a string, a list or a string-keyed dictionary.
''' ReadFromStream is the public entry, and each failed check returns Nothing.
''' </summary>
Friend NotInheritable Class StreamValueReader

    ''' <summary>
    ''' Passed to BinaryReader; while it is False, disposing the reader also closes the caller's
    ''' stream.
    ''' </summary>
    Private leaveOpen As Boolean = False

    Public Sub New(ByVal value As Boolean)
        leaveOpen = value
    End Sub

    Public Sub New()

    End Sub

    Public Function ReadFromStream(ByVal s As IO.Stream) As Object

        Return ReadValue(s)

    End Function

    Private Function ReadValue(ByVal s As IO.Stream) As Object

        Using br As New IO.BinaryReader(s, New Text.UTF8Encoding, leaveOpen)

            Dim l As Int64 = br.BaseStream.Length
            ' Streams of 40 bytes or fewer are rejected; Length and Seek require a seekable
            ' stream.
            If l < 41 Then Return Nothing

            Dim ds As BinaryPlistReader.PlistDocument
            ds.Header = BinaryPlistReader.ReadHeader(br)
            If ds.Header.CheckMagicInvalid Then Return Nothing

            ds.Trailer = BinaryPlistReader.ReadTrailer(br, l)
            If ds.Trailer.IsInvalid Then Return Nothing

            ds.ObjectOffsets = BinaryPlistReader.ReadOffsetTable(br, ds.Trailer)

            ' A root offset beyond the start of the offset table returns Nothing.
            If ds.ObjectOffsets(ds.Trailer.RootObjectRef) > ds.Trailer.OffsetTableOffset Then Return Nothing

            br.BaseStream.Seek(ds.ObjectOffsets(ds.Trailer.RootObjectRef), IO.SeekOrigin.Begin)

            Dim ty As Byte = br.ReadByte
            ' Keeps the high four bits of the marker byte; for example, 211 gives 208 and takes
            ' the dictionary branch, while any unmatched kind falls through to Nothing.
            Dim ke As Byte = CByte(ty And 240)

            Select Case ke
                Case 64 : Return BinaryPlistReader.ReadDataValue(br, ty)
                Case 80, 96 : Return BinaryPlistReader.ReadStringValue(br, ty)
                Case 160
                    Dim a As New List(Of Object)
                    BinaryPlistReader.ReadArrayInto(a, br, ds, ty, 0)
                    Return a
                Case 208
                    Dim d As New Dictionary(Of String, Object)
                    BinaryPlistReader.ReadDictionaryInto(d, br, ds, ty, 0)
                    Return d
            End Select

        End Using

        Return Nothing

    End Function

End Class
