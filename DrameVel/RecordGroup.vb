''' <summary>
''' Holds a named, ordered list of TableSchema3 layouts and answers aggregate queries over them: the
''' widest and narrowest row width, and the largest column count. Only the column count is cached,
''' and AddItem clears that cache. MarkAll flags every held layout as sorted.
''' </summary>
Friend NotInheritable Class RecordGroup
    Private m_name As String = String.Empty
    Private m_cols As List(Of TableSchema3)
    ''' <summary>
    ''' The value -1 means "not computed". GetChunks starts from 0 and never returns a negative
    ''' number, so a real result cannot be mistaken for this marker.
    ''' </summary>
    Private m_chunksCached As Integer = -1


    Public Sub New(name As String)
        Me.m_cols = New List(Of TableSchema3)
        Me.m_name = name
    End Sub

    Public Function GetItems() As IReadOnlyList(Of TableSchema3)
        ' AsReadOnly wraps the live list rather than copying it, so items added later through
        ' AddItem appear in a view obtained earlier.
        Return m_cols.AsReadOnly()
    End Function

    Public Function GetLength() As Integer
        ' The value is cached on the first call and AddItem resets it, so items added
        ' afterwards are counted.
        If m_chunksCached = -1 Then
            m_chunksCached = GetChunks()
        End If

        Return m_chunksCached
    End Function

    Public Function GetName() As String
        Return Me.m_name
    End Function

    Public Sub AddItem(col As TableSchema3)
        Me.m_cols.Add(col)
        m_chunksCached = -1
    End Sub

    Public Function GetMaxWidth() As Integer
        ' With no layouts the result stays 0.
        Dim max As Integer = 0

        For Each pp As TableSchema3 In m_cols
            Dim xMax As Integer = pp.ComputeMaxRowWidth()
            If xMax > max Then
                max = xMax
            End If
        Next

        Return max
    End Function

    Public Function GetMinWidth() As Integer
        ' Starting at Integer.MaxValue lets any layout lower the result; with no layouts,
        ' Integer.MaxValue itself is returned.
        Dim min As Integer = Integer.MaxValue

        For Each pp As TableSchema3 In m_cols
            Dim xMin As Integer = pp.ComputeMinRowWidth()
            If xMin < min Then
                min = xMin
            End If
        Next

        Return min
    End Function

    Friend Sub MarkAll()
        For Each pp As TableSchema3 In m_cols
            pp.SetSorted(True)
        Next
    End Sub

    Public Overrides Function ToString() As String
        Return m_name
    End Function

    Private Function GetChunks() As Integer
        ' Returns the largest GetColumnCount among the layouts, or 0 for an empty group.
        Dim max As Integer = 0
        For Each pp As TableSchema3 In m_cols
            If pp.GetColumnCount() > max Then
                max = pp.GetColumnCount()
            End If
        Next
        Return max
    End Function

End Class
