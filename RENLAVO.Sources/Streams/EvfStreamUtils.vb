' Parses a tab-delimited, line-based text store into a list of tagged objects, each with a row of
' field names and rows of record values. Both public overloads decode the input into lines through
' ReadCompleteText. Those lines are then walked with one shared index in this order: a count line,
' then for each object a tag line, an optional line of two integers, a fields line, and record
' lines up to a terminator. Characters 3, 2 and 1 in stored text are turned back into tab, line
' feed and carriage return. Any failure returns the default FileObjectList, whose IsEmpty is True.
Imports System.IO
Imports System.Text

Namespace Streams

    ''' <summary>
    ''' Class containing routinges for working with infrastructure Evidence Files (EVF)
    ''' </summary>
    Public Class EvfStreamUtils

        ''' <summary>
        ''' readFileObjectBasedStorage
        ''' Algorithm to read info-base type storage (file objects / record file objects)
        ''' </summary>
        Public Shared Function ReadFileObjectBasedStorage(ByVal fileObjectBytes As Byte(), ByVal isBOM As Boolean, Optional ByVal isUnicode As Boolean = True, Optional ByVal codePage As Integer = 1252) As FileObjectList
            ' Wraps the array in a MemoryStream and passes its full length, so an array shorter
            ' than two bytes with isBOM set gives the default result.
            Return ReadFileObjectBasedStorage(New MemoryStream(fileObjectBytes), fileObjectBytes.Length, isBOM, isUnicode, codePage)
        End Function

        ''' <summary>
        ''' readFileObjectBasedStorage
        ''' Algorithm to read info-base type storage (file objects / record file objects)
        ''' </summary>
        Public Shared Function ReadFileObjectBasedStorage(ByVal inputStream As Stream, ByVal dataLength As Integer, ByVal isBOM As Boolean, Optional ByVal isUnicode As Boolean = True, Optional ByVal codePage As Integer = 1252) As FileObjectList
            Dim index As Integer = 0
            Dim fileObjectData As List(Of String)
            If (isBOM) Then
                If (dataLength >= 2) Then
                    ' With isBOM the reader takes the encoding from the byte order mark and falls
                    ' back to UTF-8 when no mark is present.
                    fileObjectData = ReadCompleteText(New StreamReader(inputStream, True), dataLength)
                Else
                    ' FileObjectList is a Structure, so Return Nothing gives its default value
                    ' with FileObjects unset; callers should test IsEmpty rather than compare with
                    ' Nothing.
                    Return Nothing
                End If
            Else
                If (isUnicode) Then
                    ' Without a BOM the caller must state the encoding: UTF-16 little-endian when
                    ' isUnicode is set, otherwise the given code page.
                    fileObjectData = ReadCompleteText(New StreamReader(inputStream, System.Text.Encoding.Unicode, False), dataLength)
                Else
                    fileObjectData = ReadCompleteText(New StreamReader(inputStream, System.Text.Encoding.GetEncoding(codePage), False), dataLength)
                End If
            End If

            ' The minimum line count depends on isUnicode even when isBOM is set, and there
            ' isUnicode keeps its default of True unless it is passed.
            If (isUnicode AndAlso fileObjectData.Count < 6) OrElse (Not isUnicode AndAlso fileObjectData.Count < 5) Then
                ' Error - incomplete data stored at bin file (bad format)
                Return Nothing
            Else
                Dim fileObjectList As New FileObjectList
                Dim fileObjectElement As FileObject
                Dim recordFileObjectElement As RecordFileObject

                fileObjectList.FileObjects = New List(Of FileObject)
                ' Count is stored as read and is never compared with the number of objects parsed;
                ' CInt throws if the first line is not numeric.
                fileObjectList.Count = CInt(fileObjectData(0))
                index += 1

                Dim k, n As Integer

                'Try to read file objects list
                While (index < fileObjectData.Count - 2)

                    ' Assigning Nothing resets the structure, so the index values of the previous
                    ' object do not carry over to this one.
                    fileObjectElement = Nothing
                    fileObjectElement.Fields = New List(Of String)
                    fileObjectElement.RecordFileObjects = New List(Of RecordFileObject)

                    If (fileObjectData.Item(index) Is Nothing) Then Exit While

                    ' Unescaping rule, for example a stored character 3 becomes a tab.
                    fileObjectElement.Tag = fileObjectData.Item(index).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
                    index += 1

                    fileObjectElement.Fields.AddRange(fileObjectData.Item(index).Split(New Char() {Convert.ToChar(9)}))
                    index += 1

                    ' Example: the lines "3<tab>7" and "Name<tab>Age" give IndexValue1 = 3,
                    ' IndexValue2 = 7 and Fields Name and Age, and consume two lines instead of
                    ' one.
                    If (fileObjectElement.Fields.Count = 2) Then
                        Dim indexValue1 As Integer
                        Dim indexValue2 As Integer
                        ' If either value fails to parse, the two-value line is kept as the field
                        ' list itself and no further line is read.
                        If (Int32.TryParse(fileObjectElement.Fields.Item(0), indexValue1) AndAlso Int32.TryParse(fileObjectElement.Fields.Item(1), indexValue2)) Then
                            fileObjectElement.IndexValue1 = indexValue1
                            fileObjectElement.IndexValue2 = indexValue2
                            fileObjectElement.Fields.Clear()

                            fileObjectElement.Fields.AddRange(fileObjectData.Item(index).Split(New Char() {Convert.ToChar(9)}))
                            index += 1
                        End If
                    End If

                    For k = 0 To fileObjectElement.Fields.Count - 1
                        fileObjectElement.Fields(k) = fileObjectElement.Fields(k).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
                    Next

                    'Try to read record files list
                    Do

                        ' The reset leaves IndexValue1 and IndexValue2 as Nothing unless this
                        ' record has its own two-integer line.
                        recordFileObjectElement = Nothing
                        recordFileObjectElement.Values = New List(Of String)
                        recordFileObjectElement.Values.AddRange(fileObjectData.Item(index).Split(New Char() {Convert.ToChar(9)}))

                        index += 1
                        ' Records follow the same rule as objects: a line of two integers is taken
                        ' as index values, and the values come from the next line.
                        If (recordFileObjectElement.Values.Count = 2) Then
                            Dim indexValue3 As Integer
                            Dim indexValue4 As Integer
                            If (Int32.TryParse(recordFileObjectElement.Values.Item(0), indexValue3) AndAlso Int32.TryParse(recordFileObjectElement.Values.Item(1), indexValue4)) Then
                                recordFileObjectElement.IndexValue1 = indexValue3
                                recordFileObjectElement.IndexValue2 = indexValue4
                                recordFileObjectElement.Values.Clear()
                                recordFileObjectElement.Values.AddRange(fileObjectData.Item(index).Split(New Char() {Convert.ToChar(9)}))
                                index += 1
                            End If
                        End If

                        ' A line whose value count differs from the field count ends this object's
                        ' records. That line is consumed by the step after the loop and is not stored.
                        ' A blank line splits into one empty value.
                        If (fileObjectElement.Fields.Count = recordFileObjectElement.Values.Count) Then
                            'Replace special symbols in string (\r - carrige return; \n - new line; \t - tabulation)
                            For n = 0 To recordFileObjectElement.Values.Count - 1
                                recordFileObjectElement.Values(n) = recordFileObjectElement.Values(n).Replace(Convert.ToChar(3), Convert.ToChar(9)).Replace(Convert.ToChar(2), Convert.ToChar(10)).Replace(Convert.ToChar(1), Convert.ToChar(13))
                            Next
                            fileObjectElement.RecordFileObjects.Add(recordFileObjectElement)
                        Else
                            ' When a two-integer line was consumed, stepping back lands on the
                            ' values line and not on the index line.
                            index -= 1
                            Exit Do
                        End If

                        ' Stops at the end of the data so that the terminator checks below cannot
                        ' read past the list.
                        If (index >= fileObjectData.Count) Then Exit Do

                        ' Besides a blank line, a line holding only a carriage return or starting
                        ' with character 0 also ends the records; ToCharArray(0, 1) takes the
                        ' first character.
                        If ((fileObjectData.Item(index).Length = 1 AndAlso (fileObjectData.Item(index) = CStr(Convert.ToChar(13)))) OrElse (fileObjectData.Item(index).Length > 0 AndAlso (New String(fileObjectData.Item(index).ToCharArray(0, 1)) = CStr(Convert.ToChar(0))))) Then Exit Do
                    Loop While (fileObjectData.Item(index) <> "")

                    index += 1
                    ' Adding copies the structure value, but its Fields and RecordFileObjects
                    ' lists are created anew for each object, so later passes leave it unchanged.
                    fileObjectList.FileObjects.Add(fileObjectElement)

                End While
                Return fileObjectList

            End If
        End Function

        ''' <summary>
        ''' Reads line by line until the end of the stream; ReadLine removes the CR, LF or CRLF
        ''' terminators.
        ''' </summary>
        Private Shared Function ReadCompleteText(ByVal reader As StreamReader, ByVal dataLength As Integer) As List(Of String)
            Dim contactData As New List(Of String)
            While Not reader.EndOfStream
                Dim ln As String = reader.ReadLine()
                contactData.Add(ln)
            End While
            Return contactData
        End Function


        ''' <summary>
        ''' Count comes from the first data line and FileObjects from the parsed objects.
        ''' </summary>
        Public Structure FileObjectList
            Public Count As Integer
            Public FileObjects As List(Of FileObject)
            Public ReadOnly Property IsEmpty As Boolean
                Get
                    Return Me.FileObjects Is Nothing
                End Get
            End Property
        End Structure

        Public Structure FileObject
            Public Tag As String
            ''' <summary>
            ''' Both stay Nothing unless the line after the tag is exactly two integers.
            ''' </summary>
            Public IndexValue1 As Integer?
            Public IndexValue2 As Integer?
            Public Fields As List(Of String)
            Public RecordFileObjects As List(Of RecordFileObject)
        End Structure

        Public Structure RecordFileObject
            Public IndexValue1 As Integer?
            Public IndexValue2 As Integer?
            ''' <summary>
            ''' Values line up by position with the owning FileObject's Fields; a row with a
            ''' different count is never stored.
            ''' </summary>
            Public Values As List(Of String)
        End Structure

    End Class

End Namespace
