' Parses text from a byte array or stream into a FileObjectList of objects, each with a tag, a
' tab-separated field line and rows of record values. The whole input is first decoded into lines,
' then walked with one shared pointer. Line one becomes Count. Each object is a tag line, an
' optional two-integer index line, and a field line, followed by records that may also carry index
' lines. Characters 1, 2 and 3 inside the text are turned back into CR, LF and tab.
Namespace DiscUtils
Public Class EvfStreamUtils

    ''' <summary>
    ''' Wraps the bytes in a MemoryStream and passes the array length as the data length.
    ''' </summary>
    Public Shared Function ReadFileObjectBasedStorage(fileObjectBytes As Byte(), isBOM As Boolean, Optional isUnicode As Boolean = True, Optional codePage As Integer = 1252) As FileObjectList
        Return ReadFileObjectBasedStorage(New IO.MemoryStream(fileObjectBytes), fileObjectBytes.Length, isBOM, isUnicode, codePage)
    End Function

    Public Shared Function ReadFileObjectBasedStorage(inputStream As IO.Stream, dataLength As Integer, isBOM As Boolean, Optional isUnicode As Boolean = True, Optional codePage As Integer = 1252) As FileObjectList
        Dim inputLines As List(Of String)

        If isBOM Then
            ' The shortest byte order mark is two bytes, so shorter data cannot carry one and
            ' yields the default value.
            If dataLength < 2 Then
                Return Nothing
            End If
            ' The reader detects the encoding from the byte order mark.
            inputLines = ReadAllLines(New IO.StreamReader(inputStream, True), dataLength)
        ElseIf isUnicode Then
            ' Encoding.Unicode is UTF-16 little-endian, read here without BOM detection.
            inputLines = ReadAllLines(New IO.StreamReader(inputStream, System.Text.Encoding.Unicode, False), dataLength)
        Else
            inputLines = ReadAllLines(New IO.StreamReader(inputStream, System.Text.Encoding.GetEncoding(codePage), False), dataLength)
        End If
        ' Too few lines to hold the expected layout gives Nothing, which for this structure is the
        ' default value whose IsEmpty is True.
        If (isUnicode AndAlso inputLines.Count < 6) OrElse (Not isUnicode AndAlso inputLines.Count < 5) Then
            Return Nothing
        End If
        Dim result As New FileObjectList
        Dim inputLinePtr As Integer = 0
        Dim fileObject As FileObject
        Dim recordFileObject As RecordFileObject
        result.FileObjects = New List(Of FileObject)
        result.Count = inputLines(0)
        inputLinePtr += 1
        ' The loop stops two lines before the end, so the last two lines are never used as the
        ' start of an object.
        While inputLinePtr < inputLines.Count - 2
            fileObject = New FileObject
            fileObject.Fields = New List(Of String)
            fileObject.RecordFileObjects = New List(Of RecordFileObject)
            If inputLines(inputLinePtr) Is Nothing Then
                Exit While
            End If
            ' Codes 3, 2 and 1 become tab, LF and CR, so these characters can sit inside a single
            ' line.
            fileObject.Tag = inputLines(inputLinePtr).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
            inputLinePtr += 1
            fileObject.Fields.AddRange(inputLines(inputLinePtr).Split(Convert.ToChar(9)))
            inputLinePtr += 1
            ' A two-value line whose values both parse as integers is an index pair, not field
            ' names. For example, "4<tab>7" sets IndexValue1 = 4 and IndexValue2 = 7, and the next
            ' line is read as the fields. A two-name header with any non-numeric name stays as the
            ' fields.
            If fileObject.Fields.Count = 2 Then
                Dim indexValue1 As Integer
                Dim indexValue2 As Integer
                If Integer.TryParse(fileObject.Fields(0), indexValue1) AndAlso Integer.TryParse(fileObject.Fields(1), indexValue2) Then
                    fileObject.IndexValue1 = indexValue1
                    fileObject.IndexValue2 = indexValue2
                    fileObject.Fields.Clear()
                    fileObject.Fields.AddRange(inputLines(inputLinePtr).Split(Convert.ToChar(9)))
                    inputLinePtr += 1
                End If
            End If
            For fieldPtr As Integer = 0 To fileObject.Fields.Count - 1
                fileObject.Fields(fieldPtr) = fileObject.Fields(fieldPtr).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
            Next
            Do
                recordFileObject = New RecordFileObject
                recordFileObject.Values = New List(Of String)
                recordFileObject.Values.AddRange(inputLines(inputLinePtr).Split(Convert.ToChar(9)))
                inputLinePtr += 1
                ' Records use the same rule: two integer values become the record's index pair,
                ' and the following line holds its values.
                If recordFileObject.Values.Count = 2 Then
                    Dim indexValue1 As Integer
                    Dim indexValue2 As Integer
                    If Integer.TryParse(recordFileObject.Values(0), indexValue1) AndAlso Integer.TryParse(recordFileObject.Values(1), indexValue2) Then
                        recordFileObject.IndexValue1 = indexValue1
                        recordFileObject.IndexValue2 = indexValue2
                        recordFileObject.Values.Clear()
                        recordFileObject.Values.AddRange(inputLines(inputLinePtr).Split(Convert.ToChar(9)))
                        inputLinePtr += 1
                    End If
                End If
                ' A line whose value count differs from the field count ends this object's
                ' records; that line is not kept, and the step after the loop passes it.
                If fileObject.Fields.Count <> recordFileObject.Values.Count Then
                    inputLinePtr -= 1
                    Exit Do
                End If
                For fieldPtr As Integer = 0 To recordFileObject.Values.Count - 1
                    recordFileObject.Values(fieldPtr) = recordFileObject.Values(fieldPtr).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
                Next
                fileObject.RecordFileObjects.Add(recordFileObject)
                ' After a kept record, the object also ends if the next line is a lone CR or
                ' starts with a NUL character. Otherwise the Loop While check ends it at an empty
                ' line.
                If (inputLines(inputLinePtr).Length = 1 AndAlso inputLines(inputLinePtr) = Convert.ToChar(13)) OrElse (inputLines(inputLinePtr).Length > 0 AndAlso (New String(inputLines(inputLinePtr).ToCharArray(0, 1))) = Convert.ToChar(0)) Then
                    Exit Do
                End If
            Loop While inputLines(inputLinePtr) <> String.Empty
            ' Steps past the line that ended the records: an empty line, a CR line, a NUL-led
            ' line, or a row with the wrong count.
            inputLinePtr += 1
            result.FileObjects.Add(fileObject)
        End While
        Return result
    End Function

    ''' <summary>
    ''' ReadLine splits on CR, LF or CRLF and drops the terminator, reading until the stream ends.
    ''' </summary>
    Private Shared Function ReadAllLines(sReader As IO.StreamReader, dataLength As Integer) As List(Of String)
        Dim lines As New List(Of String)
        While Not sReader.EndOfStream
            Dim nextLine As String = sReader.ReadLine()
            lines.Add(nextLine)
        End While
        Return lines
    End Function

    Public Structure FileObjectList

        Public Count As Integer
        Public FileObjects As List(Of FileObject)

        ''' <summary>
        ''' True for the default structure returned by the early exits, where FileObjects was never
        ''' set.
        ''' </summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return FileObjects Is Nothing
            End Get
        End Property
    End Structure

    Public Structure FileObject

        Public Tag As String
        ''' <summary>
        ''' Stays Nothing unless an integer index line comes before the field line.
        ''' </summary>
        Public IndexValue1 As Integer?
        Public IndexValue2 As Integer?
        Public Fields As List(Of String)
        Public RecordFileObjects As List(Of RecordFileObject)
    End Structure

    Public Structure RecordFileObject

        Public IndexValue1 As Integer?
        Public IndexValue2 As Integer?
        Public Values As List(Of String)
    End Structure

End Class
End Namespace
