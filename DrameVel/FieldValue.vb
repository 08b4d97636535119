''' <summary>
''' One decoded value of a record: its serial type, its length in bytes and the value itself
''' (Nothing, Long, Double, String or Byte()).
''' </summary>
Friend NotInheritable Class FieldValue

    Private ReadOnly _valueType As TypedValue
    Private _length As Long
    Private _rawValue As Object
    Private _isNull As Boolean
    Private ReadOnly _truncated As Boolean

    ''' <summary>
    ''' truncated marks a value whose bytes run on into overflow pages and were only partly read.
    ''' </summary>
    Public Sub New(valueType As TypedValue, length As Long, rawValue As Object, truncated As Boolean)
        _valueType = valueType
        _length = length
        _rawValue = rawValue
        _isNull = valueType.GetSerialType() = SerialType.Null
        _truncated = truncated
    End Sub

    Public Function GetValueType() As TypedValue
        Return _valueType
    End Function

    Public Function GetRawValue() As Object
        Return _rawValue
    End Function

    Public Sub SetRawValue(value As Object)
        _rawValue = value
    End Sub

    ''' <summary>
    ''' The value, or Nothing once the field is null.
    ''' </summary>
    Public Function GetValue() As Object
        Return If(_isNull, Nothing, _rawValue)
    End Function

    Public Function GetLength() As Long
        Return _length
    End Function

    Public Sub SetLength(value As Long)
        _length = value
    End Sub

    Public Function GetIsNull() As Boolean
        Return _isNull
    End Function

    Public Sub SetIsNull(value As Boolean)
        _isNull = value
    End Sub

    ''' <summary>
    ''' True when only part of the value could be read, so its length needs reporting.
    ''' </summary>
    Public Function NeedsLengthCheck() As Boolean
        Return _truncated
    End Function

End Class
