Imports System.IO

Namespace DiscUtils.Ntfs.Extensions
    ''' <summary>
    ''' Finds the start of the file record ("FILE") that holds an offset, looking back at most
    ''' one record (1024 bytes).
    ''' </summary>
    Public Class MftRecordFinder
        Private Const RecordSize As Integer = 1024
        Private ReadOnly _reader As BinaryReader
        Private ReadOnly _offset As Long

        Public Sub New(reader As BinaryReader, offset As Long)
            _reader = reader
            _offset = offset
        End Sub

        ''' <summary>
        ''' The absolute offset of the signature, or -1 when none lies within reach.
        ''' </summary>
        Public Function FindRecordStart() As Long
            Dim first As Long = Math.Max(0, _offset - RecordSize + 1)
            _reader.BaseStream.Seek(first, SeekOrigin.Begin)
            Dim window As Byte() = _reader.ReadBytes(CInt(_offset - first) + 4)
            For i As Integer = window.Length - 4 To 0 Step -1
                If window(i) = &H46 AndAlso window(i + 1) = &H49 AndAlso window(i + 2) = &H4C AndAlso window(i + 3) = &H45 Then
                    Return first + i
                End If
            Next
            Return -1
        End Function
    End Class
End Namespace
