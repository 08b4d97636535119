' Turns loosely typed values, such as fields read from data records, into nullable primitives,
' Guid, DateTime and Double. Each function maps Nothing to an empty result and otherwise converts
' the value. The integer and Boolean functions use the Visual Basic conversion operators, which
' throw on values they cannot convert. ToGuid and ToDateTime accept only a value that is already
' of the target type and give Nothing for anything else.
Namespace Converters
Public Class ConvertNullable
    Public Shared Function ToInt64(value As Object) As Long?
        Dim to_int64_value As Long?
        If value Is Nothing Then
            to_int64_value = Nothing
        Else
            ' CLng rounds fractions to the nearest even number, so 2.5 gives 2 and 3.5 gives 4.
            ' Values outside the Long range raise OverflowException, and DBNull.Value, which is
            ' not Nothing, raises InvalidCastException.
            to_int64_value = CLng(value)
        End If
        Return to_int64_value
    End Function

    Public Shared Function ToInt32(value As Object) As Integer?
        Dim to_int32_value As Integer?
        If value Is Nothing Then
            to_int32_value = Nothing
        Else
            to_int32_value = CInt(value)
        End If
        Return to_int32_value
    End Function

    Public Shared Function ToInt16(value As Object) As Short?
        Dim to_int16_value As Short?
        If value Is Nothing Then
            to_int16_value = Nothing
        Else
            to_int16_value = CShort(value)
        End If
        Return to_int16_value
    End Function

    Public Shared Function ToUInt64(value As Object) As ULong?
        Dim to_uint64_value As ULong?
        If value Is Nothing Then
            to_uint64_value = Nothing
        Else
            ' Unsigned conversions reject negatives: CULng(-1) raises OverflowException rather
            ' than wrapping.
            to_uint64_value = CULng(value)
        End If
        Return to_uint64_value
    End Function

    Public Shared Function ToUInt32(value As Object) As UInteger?
        Dim to_uint32_value As UInteger?
        If value Is Nothing Then
            to_uint32_value = Nothing
        Else
            to_uint32_value = CUInt(value)
        End If
        Return to_uint32_value
    End Function

    Public Shared Function ToUInt16(value As Object) As UShort?
        Dim result As UShort?
        If value Is Nothing Then
            result = Nothing
        Else
            result = CUShort(value)
        End If
        Return result
    End Function

    Public Shared Function ToBoolean(value As Object) As Boolean?
        Dim result As Boolean?
        If value Is Nothing Then
            result = Nothing
        Else
            ' A number maps to False only when it is zero, so CBool(0) is False and CBool(-1) is
            ' True.
            result = CBool(value)
        End If
        Return result
    End Function

    Public Shared Function ToGuid(value As Object) As Guid?
        Dim to_guid_value As Guid?
        If value Is Nothing Then
            to_guid_value = Nothing
        Else
            Try
                ' A string holding a Guid is not parsed; it fails this test and the result is
                ' empty.
                If TypeOf value Is Guid Then
                    Dim converted_guid As Guid? = CType(value, Guid)
                    to_guid_value = converted_guid
                Else
                    to_guid_value = Nothing
                End If
            Catch e As Exception
                to_guid_value = Nothing
            End Try
        End If
        Return to_guid_value
    End Function

    Public Shared Function ToDateTime(value As Object) As DateTime?
        Dim to_date_time_value As DateTime?
        If value Is Nothing Then
            to_date_time_value = Nothing
        Else
            Try
                If TypeOf value Is DateTime Then
                    Dim converted_date_time As DateTime? = CType(value, DateTime)
                    to_date_time_value = converted_date_time
                Else
                    to_date_time_value = Nothing
                End If
            Catch e As Exception
                to_date_time_value = Nothing
            End Try
        End If
        Return to_date_time_value
    End Function

    Public Shared Function ToDouble(value As Object) As Double?
        Dim result As Double?
        If value Is Nothing Then
            result = Nothing
        Else
            Try
                Dim to_double_value As Double? = Convert.ToDouble(value)
                result = to_double_value
            Catch e As InvalidCastException
                result = Nothing
            End Try
        End If
        Return result
    End Function

End Class
End Namespace
