Imports System.Numerics

Namespace Encoders
''' <summary>
'''     Encodes byte arrays using a Base-62 encoding.
''' </summary>
Public NotInheritable Class Base62
    ''' <summary>
    ''' Mapping table from digit values into Base62 characters.
    ''' </summary>
    Private Shared ReadOnly _b62Chars As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"

    ''' <summary>
    ''' Encodes an arbitrary set of bytes into a Base62 string.
    ''' </summary>
    ''' <param name="data">The data to encode.</param>
    ''' <returns>The Base62 encoded string.</returns>
    Public Shared Function Encode(data As Byte()) As String
        ' Reversal makes the first byte most significant. The extra zero byte keeps the value
        ' non-negative, since BigInteger reads little-endian two's complement.
        Dim bigInt = New BigInteger(data.Reverse().Concat(New Byte(0) {}) _
            .ToArray())

        Dim result As String = String.Empty
        ' Leading zero bytes add nothing to the number, so they leave no trace in the output.
        While bigInt > 0
            Dim remainder As Integer = CInt(bigInt Mod 62)

            result = _b62Chars(remainder) & result
            bigInt /= 62
        End While

        ' Empty or all-zero input encodes as "a", the zero digit.
        Return If(result.Length = 0, "a", result)
    End Function

    ''' <summary>
    ''' Decodes a Base62 encoded string to the underlying bytes.
    ''' </summary>
    ''' <param name="input">The Base62 encoded string to decode.</param>
    ''' <returns>The decoded bytes.</returns>
    Public Shared Function Decode(input As String) As Byte()
        Dim bigInt = New BigInteger(0)
        For Each c In input
            Dim digit As Integer = _b62Chars.IndexOf(c)
            If digit < 0 Then Throw New System.FormatException("Input contains a character outside the Base62 alphabet.")
            bigInt = bigInt * 62 + digit
        Next

        Dim output = bigInt.ToByteArray()
        ' ToByteArray adds a zero sign byte when the top bit is set, and that byte is dropped
        ' here. For "a", {0} becomes empty.
        If output.Last() = 0 Then output = output.Take(output.Length - 1).ToArray()

        ' Restores most-significant-first order.
        Return output.Reverse().ToArray()
    End Function
End Class
End Namespace
