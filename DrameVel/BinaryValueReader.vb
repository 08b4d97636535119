' Static helpers that sort 16-bit character codes into ranges and read typed values from a
' BinaryReader. In ReadString and ReadBytes a marker byte picks the case. Marker 1 reads a payload
' sized by the VersionInfo build number minus one. Marker 5 stores a following Int32 as that
' VersionInfo's revision, and any other marker gives an empty result. AddFormattedMessage adds a
' message only when that revision is non-zero.
Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Helpers for reading typed values from a binary stream.
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class BinaryValueReader

    Public Shared Function IsAsciiCharacter(value As Short) As Boolean
        Return value >= 1 AndAlso value <= 127
    End Function

    Public Shared Function IsLatin1Character(value As Short) As Boolean
        Return value >= 128 AndAlso value <= 255
    End Function

    Public Shared Function IsWideCharacter(value As Short) As Boolean
        ' Masking turns a negative Short into its unsigned code: -1 becomes 65535, which is above
        ' 65248, so it is not wide.
        Dim code As Integer = CInt(value) And 65535
        Return code >= 256 AndAlso code <= 65248
    End Function

    ''' <summary>
    ''' First match wins: 200 gives Latin1, -200 masks to 65336 and gives Unknown, and 0 is Unknown
    ''' too because the ASCII range starts at 1.
    ''' </summary>
    Public Shared Function ClassifyCharacter(value As Short) As CharClass
        Dim result As CharClass
        If IsAsciiCharacter(value) Then
            result = CharClass.Ascii
        ElseIf IsLatin1Character(value) Then
            result = CharClass.Latin1
        ElseIf IsWideCharacter(value) Then
            result = CharClass.Wide
        Else
            result = CharClass.Unknown
        End If
        Return result
    End Function

    ''' <summary>
    ''' Only 0 and 255 map to a value; any other byte, such as 1, gives Nothing rather than True.
    ''' </summary>
    Friend Shared Function ReadNullableBool(reader As BinaryReader) As Boolean?
        Dim result As Boolean?
        Select Case reader.ReadByte()
            Case 0
                result = False
            Case 255
                result = True
            Case Else
                result = Nothing
        End Select
        Return result
    End Function

    Friend Shared Function ReadString(reader As BinaryReader, version As VersionInfo, entry As FileEntry) As String
        Dim startPosition As Long = reader.BaseStream.Position
        Dim result As String
        Dim marker As Byte = reader.ReadByte()
        ' Example: build 10 gives length 9, used as the maximum number of characters; build 1 or 2
        ' gives a length under 2, so an empty string comes back and only the marker byte is
        ' consumed.
        Dim length As Integer = version.GetBuild() - 1
        If Not version.GetIsPrerelease() Then
            entry.GetIndex()
        End If
        If marker = 1 Then
            If length < 2 Then
                result = String.Empty
            Else
                result = reader.ReadUnicodeStringWithMaxLength(length)
            End If
        ElseIf marker = 5 Then
            version.SetRevision(reader.ReadInt32())
            result = String.Empty
        Else
            result = String.Empty
        End If
        Return result
    End Function

    Friend Shared Function ReadBytes(reader As BinaryReader, version As VersionInfo, entry As FileEntry) As Byte()
        Dim startPosition As Long = reader.BaseStream.Position
        Dim result As Byte()
        Dim marker As Byte = reader.ReadByte()
        Dim length As Integer = version.GetBuild() - 1
        If Not version.GetIsPrerelease() Then
            entry.GetIndex()
        End If
        If marker = 1 Then
            ' Here the threshold is zero rather than 2: build 2 gives length 1 and reads one byte,
            ' while build 1 gives Nothing.
            If length <= 0 Then
                result = Nothing
            Else
                result = reader.ReadBytes(length)
            End If
        ElseIf marker = 5 Then
            version.SetRevision(reader.ReadInt32())
            result = Nothing
        Else
            result = Nothing
        End If
        Return result
    End Function

    Friend Shared Function ReadGuid(reader As BinaryReader) As Guid?
        ' The Guid constructor throws unless exactly 16 bytes were read, so Nothing is never
        ' returned.
        Return New Guid(reader.ReadBytes(16))
    End Function

    Friend Shared Function JoinStrings(values As List(Of String)) As String
        Dim builder As New StringBuilder()
        For i As Integer = 0 To values.Count - 1
            Dim item As String = values(i)
            If i < values.Count - 1 Then
                ' The separator goes only between items, so an empty list gives an empty string
                ' and a single item comes back unchanged.
                builder.Append(item).Append(StringResources2.GetString(-1982329212))
            Else
                builder.Append(item)
            End If
        Next
        Return builder.ToString()
    End Function

    Friend Shared Sub AddFormattedMessage(messages As List(Of String), version As VersionInfo, entry As FileEntry)
        If version.GetRevision() <> 0 Then
            messages.Add(String.Format(ErrorMessages.GetMessage08(), entry.GetKind().ToString(), entry.GetName()))
        End If
    End Sub

End Class
