Imports System.IO

''' <summary>
''' The tagged column entries of an ESE record: pairs of a 16-bit column id (Row) and a 16-bit
''' offset of the value from the start of the tagged data (Column). The first offset is also the
''' size of the entry array, which ends there.
''' </summary>
Friend NotInheritable Class EntryList
    Inherits List(Of ColumnPair)

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _start As Long
    Private ReadOnly _lastColumn As Integer
    Private ReadOnly _end As Long
    Private ReadOnly _pageSize As Integer
    Private _complete As Boolean

    ''' <summary>
    ''' Entries past lastColumn are not read. end is where the record, and so its last value, ends;
    ''' when it does not lie after start, the record runs at most to the end of its page.
    ''' </summary>
    Public Sub New(reader As BinaryReader, start As Long, lastColumn As Integer, [end] As Long, pageSize As Integer)
        _reader = reader
        _start = start
        _lastColumn = lastColumn
        _end = [end]
        _pageSize = pageSize
    End Sub

    ''' <summary>
    ''' True when the entries were read without error.
    ''' </summary>
    Public Function CanReadMore() As Boolean
        Return _complete
    End Function

    ''' <summary>
    ''' Pages above 16 KiB keep 15 bits of offset, smaller ones 14; the bits above are flags.
    ''' </summary>
    Public Sub ReadEntries()
        Clear()
        _complete = False
        Try
            Dim mask As Integer = If(_pageSize > 16384, &H7FFF, &H3FFF)
            _reader.BaseStream.Seek(_start, SeekOrigin.Begin)
            Dim arrayEnd As Long = GetRecordEnd()
            Do While _reader.BaseStream.Position + 4L <= arrayEnd
                Dim pair As ColumnPair
                pair.Row = _reader.ReadInt16()
                pair.Column = CShort(_reader.ReadUInt16() And mask)
                If pair.Row < 256 OrElse pair.Row > _lastColumn Then
                    Exit Do
                End If
                If Count = 0 Then
                    arrayEnd = Math.Min(arrayEnd, _start + pair.Column)
                ElseIf pair.Column < Me(Count - 1).Column Then
                    Return
                End If
                Add(pair)
            Loop
            _complete = Count > 0
        Catch ex As IOException
            _complete = False
        End Try
    End Sub

    ''' <summary>
    ''' A value runs to the next entry's offset; the last one to the end of the record, at most what
    ''' a page can hold.
    ''' </summary>
    Public Function GetEntryLength(index As Integer) As Long
        Dim length As Long
        If index < Count - 1 Then
            length = Me(index + 1).Column - Me(index).Column
        Else
            length = GetRecordEnd() - (_start + Me(index).Column)
        End If
        Dim maxLength As Integer = If(_pageSize >= 4096 AndAlso _pageSize <= 8192, _pageSize - &H28, _pageSize - &H50)
        Return Math.Max(0L, Math.Min(length, maxLength))
    End Function

    Private Function GetRecordEnd() As Long
        Dim [end] As Long = If(_end > _start, _end, (_start \ _pageSize + 1L) * _pageSize)
        Return Math.Min([end], _reader.BaseStream.Length)
    End Function

End Class
