Imports System.IO

''' <summary>
''' Finds where the record after the one at an offset starts. ESE keeps each record within one page,
''' so the page boundary after the offset is where the next records begin.
''' </summary>
Friend NotInheritable Class RecordLocator2

    Private ReadOnly _reader As BinaryReader
    Private ReadOnly _offset As Long
    Private ReadOnly _pageSize As Integer

    Public Sub New(reader As BinaryReader, offset As Long, pageSize As Integer)
        _reader = reader
        _offset = offset
        _pageSize = pageSize
    End Sub

    ''' <summary>
    ''' The start of the page after the offset's page, at most the end of the stream.
    ''' </summary>
    Public Function FindRecordStart() As Long
        Dim nextPage As Long = (_offset \ _pageSize + 1L) * _pageSize
        Return Math.Min(nextPage, _reader.BaseStream.Length)
    End Function

End Class
