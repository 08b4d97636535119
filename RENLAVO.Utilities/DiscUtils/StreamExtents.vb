Namespace DiscUtils

''' <summary>
''' A collection of references to stream extents.
''' </summary>
Public Class StreamExtents
    Inherits List(Of StreamExtent)

    ''' <summary>
    ''' Gets the total length of all extents in the collection.
    ''' </summary>
    Public ReadOnly Property Length() As Long
        Get
            Return _Length
        End Get
    End Property
    Private _Length As Long

    ''' <summary>
    ''' Gets the offset at which a position in the total range occurs.
    ''' </summary>
    ''' <param name="position">The position within the range of all the extents.</param>
    ''' <param name="id">On successful completion, the index of the extent containing <c>position</c>.</param>
    ''' <returns>The translated offset, or <c>-1</c> if <c>position</c> is outside the extent.</returns>
    Public Function GetExtentOffset(ByVal position As Long, ByRef id As Integer) As Long
        ' Extents are searched in list order as half-open ranges [Start, Start + Length). id is
        ' incremented, not reset, so the caller must pass 0 to get the index. With extents (0,100)
        ' and (100,50), position 120 gives id 1 and returns 20. When nothing matches, id ends at
        ' Count and -1 is returned.
        For Each extent As StreamExtent In Me
            If position >= extent.Start AndAlso position < extent.Start + extent.Length Then
                Return position - extent.Start
            End If
            id += 1
        Next

        Return -1
    End Function

End Class

End Namespace
