' Reads an item identifier list whose byte length is known in advance. ReadFrom checks that enough
' bytes remain and records the start position as Offset. ReadItems then uses ItemIDReader
' repeatedly, adding items until it reads an entry with no data. Any failure surfaces as
' InvalidItemIDListException.
Namespace Shell
Public Class ItemIDList
    Implements IBinaryReadable,
               IIDList

    Public Sub New(length As UInt16)
        Me._length = length
    End Sub

    Private ReadOnly _items As New List(Of ItemID)
    Public ReadOnly Property Items As List(Of ItemID) Implements IIDList.Items
        Get
            Return Me._items
        End Get
    End Property
    Private ReadOnly _length As UInt16
    Public ReadOnly Property Length As Integer Implements IIDList.Length
        Get
            Return Me._length
        End Get
    End Property
    Private _Offset As Long
    Public ReadOnly Property Offset As Long Implements IIDList.Offset
        Get
            Return Me._Offset
        End Get
    End Property

    Public Sub ReadFrom(reader As IO.BinaryReader) Implements IBinaryReadable.ReadFrom
        If Me._length > (reader.BaseStream.Length - reader.BaseStream.Position) Then
            Throw New InvalidItemIDListException(NameOf(ReadFrom))
        End If
        ' A zero length means an empty list: nothing is read and Offset stays 0.
        If Not Me._length = 0 Then
            Me._Offset = reader.BaseStream.Position
            Me.ReadItems(reader)
        End If
    End Sub

    Private Sub ReadItems(reader As System.IO.BinaryReader)
        Try
            Dim ps As Integer = 0
            Do
                Dim Item As New ItemID(Nothing)

                Dim itemReader As New ItemIDReader(Item)
                itemReader.ReadFrom(reader)

                ' The terminator counts as its two length bytes. For example, with a list length
                ' of 24, one 20-byte payload item (22) plus the terminator (2) reaches exactly 24,
                ' and anything beyond that throws.
                ps += If(Item.Data Is Nothing, 2, Item.Length)
                If ps > Me._length Then
                    Throw New InvalidItemIDListException($"{NameOf(ReadItems)} overrun the item idlist length.")
                End If

                If Item.Data Is Nothing Then
                    Exit Do
                End If
                Me._items.Add(Item)
            Loop
        Catch ex As Exception
            ' The overrun exception thrown above is also caught here and wrapped again.
            Throw New InvalidItemIDListException(NameOf(ReadItems), ex)
        End Try
    End Sub
End Class
End Namespace
