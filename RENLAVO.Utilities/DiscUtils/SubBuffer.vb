Imports System.Math

Namespace DiscUtils
''' <summary>
''' Presents bytes first through first + length - 1 of the parent as a buffer of its own, starting
''' at zero. Every position is shifted by _first before it reaches the parent.
''' </summary>
Public Class SubBuffer
    Inherits Buffer

    Private ReadOnly _first As Long
    Private ReadOnly _length As Long
    Private ReadOnly _parent As IBuffer

    ''' <summary>
    ''' Initializes a new instance of the SubBuffer class.
    ''' </summary>
    ''' <param name="parent">The buffer that will be subverted</param>
    ''' <param name="first">The first byte of the parent that will be in this buffer</param>
    ''' <param name="length">The length of this buffer</param>
    ''' <remarks>
    '''     The parent may be bigger than first + length, the SubBuffer will appear
    '''     to be 'length' bytes long, as far as anyone using the instance is
    '''     concerned.
    ''' </remarks>
    Public Sub New(parent As IBuffer, first As Long, length As Long)
        _parent = parent
        _first = first
        _length = length

        ' Only the far end is checked against the parent. For example, first 100 and length 50
        ' need a parent capacity of at least 150.
        If _first + _length > _parent.Capacity Then Throw New ArgumentException("Sub-buffer starts or ends outside the parent buffer")
    End Sub

    Public Overrides ReadOnly Property CanRead As Boolean
        Get
            Return _parent.CanRead
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite As Boolean
        Get
            Return _parent.CanWrite
        End Get
    End Property

    Public Overrides ReadOnly Property Capacity As Long
        Get
            Return _length
        End Get
    End Property

    Public Overrides ReadOnly Property Extents As IEnumerable(Of StreamExtent)
        Get
            Return FilterStreamExtent(_parent.GetExtentsInRange(_first, _length))
        End Get
    End Property

    Public Overrides Sub Flush()
        _parent.Flush()
    End Sub

    Public Overrides Function GetExtentsInRange(start As Long, count As Long) As IEnumerable(Of StreamExtent)
        Dim first = _first + start
        ' Clamps the end so the parent is never asked about bytes past this view. For example,
        ' _first 100, _length 50, start 40 and count 20 give first 140 and last min(160, 150) =
        ' 150, so 10 bytes are asked for.
        Dim last = Min(first + count, _first + _length)
        Return FilterStreamExtent(_parent.GetExtentsInRange(first, last - first))
    End Function

    Public Overrides Function Read(pos As Long, buffer() As Byte, offset As Integer, count As Integer) As Integer
        If count < 0 Then Throw New ArgumentOutOfRangeException("count", "Attempt to read negative number of bytes")

        ' A position at or past the end reads as end of data (0 bytes), not as an error.
        If pos >= _length Then
            Return 0
        Else
            ' The count is capped to the bytes left in the view and to Integer.MaxValue, so CInt
            ' cannot overflow. Reads near the end return fewer bytes than asked.
            Return _parent.Read(pos + _first, buffer, offset, CInt(Min(count, Min(_length - pos, Integer.MaxValue))))
        End If
    End Function

    Public Overrides Sub SetCapacity(value As Long)
        Throw New NotSupportedException("Attempt to change capacity of fixed-sized SubBuffer")
    End Sub

    Public Overrides Sub Write(pos As Long, buffer() As Byte, offset As Integer, count As Integer)
        If count < 0 Then Throw New ArgumentOutOfRangeException("count", "Attempt to write negative number of bytes")
        ' A write must fit wholly inside the view; nothing is written in part.
        If pos + count > _length Then Throw New ArgumentOutOfRangeException("pos", "Attempt to write beyond end of stream")

        _parent.Write(pos + _first, buffer, offset, count)
    End Sub

    Private Iterator Function FilterStreamExtent(origItr As IEnumerable(Of StreamExtent)) As IEnumerable(Of StreamExtent)
        For Each streamExt In origItr
            ' Maps parent positions back to view positions. For example, a parent extent at 130
            ' with _first 100 becomes 30. The length is kept.
            Yield New StreamExtent(streamExt.Start - _first, streamExt.Length)
        Next
    End Function
End Class
End Namespace
