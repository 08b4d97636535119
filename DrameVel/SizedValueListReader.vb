' Reads a list of big-endian unsigned integers described by a BinaryHeaderRecord. The header gives
' the start offset, the number of values (GetFirstValue) and the byte width of each
' (GetFormatType). ReadFrom fills the list and then sets the flag that IsValid returns.
Imports System.Collections.ObjectModel
Imports System.IO
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions

Friend NotInheritable Class SizedValueListReader
    Implements IBinaryReadable

    Private _isValid As Boolean
    Private _values As List(Of ULong)
    Private _startOffset As Long
    Private _header As BinaryHeaderRecord

    Public Sub New(header As BinaryHeaderRecord)
        _isValid = True
        _header = header
        _startOffset = _header.GetOffset()
        _values = New List(Of ULong)()
    End Sub

    Public Function IsValid() As Boolean
        Return _isValid
    End Function

    Public Function GetValues() As ReadOnlyCollection(Of ULong)
        Return _values.AsReadOnly()
    End Function

    ''' <summary>
    ''' Count times width: for example, 4 values of 2 bytes each give 8.
    ''' </summary>
    Public Function GetTotalSize() As Long
        Return _header.GetFirstValue() * _header.GetFormatType()
    End Function

    Public Function GetStartOffset() As Long
        Return _startOffset
    End Function

    Public Sub ReadFrom(reader As BinaryReader) Implements IBinaryReadable.ReadFrom
        Try
            reader.BaseStream.Seek(_startOffset, SeekOrigin.Begin)

            ' A count of 0 runs no iterations and leaves the list empty, which the next check
            ' marks invalid.
            For index As Long = 0L To _header.GetFirstValue() - 1L
                _values.Add(reader.ReadSizedUIntBE(_header.GetFormatType()))
            Next

            If _values.Count = 0 Then
                _isValid = False
                Return
            End If

            ' Valid only when the first value is 8 and the data ends exactly at the header's total
            ' length. For example, start offset 24 plus 4 values × 2 bytes must equal 32.
            If _values(0) = 8L AndAlso GetStartOffset() + GetTotalSize() = _header.GetTotalLength() Then
                _isValid = True
            Else
                _isValid = False
            End If

        Catch ex As Exception
            _isValid = False
        End Try
    End Sub

End Class
