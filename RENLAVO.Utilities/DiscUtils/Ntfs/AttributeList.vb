' Holds the records of an NTFS attribute list as a mutable collection, parses them from a byte
' buffer and writes a readable dump. ReadFrom replaces the whole contents and keeps the records in
' buffer order. Add re-sorts the list after each insertion, so the final order depends on how the
' records arrived. Size totals the records' own sizes.
Imports System.IO

Namespace DiscUtils.Ntfs
    ''' <summary>
    ''' Class that understands the structure of an attribute list.
    ''' </summary>
    Public Class AttributeList
        Implements IByteArraySerializable, IDiagnosticTraceable, ICollection(Of AttributeListRecord)
        ''' <summary>
        ''' ReadFrom, Add and every collection member share this list. The enumerators hand out the
        ''' list's own enumerator, so changing the collection while enumerating it throws.
        ''' </summary>
        Private ReadOnly _records As List(Of AttributeListRecord)

        ''' <summary>
        ''' Creates a new instance.
        ''' </summary>
        Public Sub New()
            _records = New List(Of AttributeListRecord)()
        End Sub

        ''' <summary>
        ''' Gets the size of this class when serialized.
        ''' </summary>
        Public ReadOnly Property Size As Integer
            Get
                ' An empty list gives 0; no header is counted, only the sum of the record sizes.
                Return 0 + Me._records.Sum(Function(r As AttributeListRecord) r.Size)
            End Get
        End Property

        ''' <summary>
        ''' Gets the number of elements contained in the <see cref="T:System.Collections.Generic.ICollection`1" />.
        ''' </summary>
        ''' <returns>The number of elements contained in the <see cref="T:System.Collections.Generic.ICollection`1" />.</returns>
        Public ReadOnly Property Count As Integer Implements ICollection(Of AttributeListRecord).Count
            Get
                Return Me._records.Count
            End Get
        End Property

        ''' <summary>
        ''' Gets a value indicating whether the <see cref="T:System.Collections.Generic.ICollection`1" /> is read-only.
        ''' </summary>
        ''' <returns>true if the <see cref="T:System.Collections.Generic.ICollection`1" /> is read-only; otherwise, false.</returns>
        Public ReadOnly Property IsReadOnly As Boolean Implements ICollection(Of AttributeListRecord).IsReadOnly
            Get
                Return False
            End Get
        End Property

        Public Sub Add(item As AttributeListRecord) Implements ICollection(Of AttributeListRecord).Add
            Me._records.Add(item)
            ' Sort uses AttributeListRecord's default comparison, so records must be comparable
            ' with one another or Sort throws.
            Me._records.Sort()
        End Sub

        Public Sub Clear() Implements ICollection(Of AttributeListRecord).Clear
            Me._records.Clear()
        End Sub

        Public Function Contains(item As AttributeListRecord) As Boolean Implements ICollection(Of AttributeListRecord).Contains
            Return Me._records.Contains(item)
        End Function

        Public Sub CopyTo(array As AttributeListRecord(), arrayIndex As Integer) Implements ICollection(Of AttributeListRecord).CopyTo
            Me._records.CopyTo(array, arrayIndex)
        End Sub

        Public Sub Dump(writer As TextWriter, indent As String) Implements IDiagnosticTraceable.Dump
            writer.WriteLine(indent & "ATTRIBUTE LIST")

            For Each record As AttributeListRecord In Me._records
                ' Each record is indented two spaces deeper than the header line.
                record.Dump(writer, indent & "  ")
            Next
        End Sub

        Public Function ReadFrom(buffer As Byte(), offset As Integer) As Integer Implements IByteArraySerializable.ReadFrom
            ' Clearing first means a second call replaces the records rather than appending to
            ' them.
            Me._records.Clear()
            Dim totalRead As Integer = 0

            ' Stops at the end of the buffer or when a record reports a size of 0 or less, which
            ' also prevents an endless loop; e.g. a 64-byte buffer holding two 32-byte records
            ' returns 64 after two passes.
            While offset + totalRead < buffer.Length
                Dim newRecord As New AttributeListRecord()
                Dim recordSize As Integer = newRecord.ReadFrom(buffer, (offset + totalRead))
                If recordSize <= 0 Then
                    Exit While
                End If
                totalRead += recordSize
                Me._records.Add(newRecord)
            End While

            Return totalRead
        End Function

        Public Function Remove(item As AttributeListRecord) As Boolean Implements ICollection(Of AttributeListRecord).Remove
            Return Me._records.Remove(item)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of AttributeListRecord) Implements IEnumerable(Of AttributeListRecord).GetEnumerator
            Return Me._records.GetEnumerator()
        End Function

        Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me._records.GetEnumerator()
        End Function
    End Class
End Namespace
