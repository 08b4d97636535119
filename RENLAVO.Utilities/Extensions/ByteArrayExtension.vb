Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module ByteArrayExtension

        <Extension>
        Public Function IsNullOrEmpty(value As Byte()) As Boolean
            Return value Is Nothing OrElse value.Length = 0
        End Function

        ''' <summary>
        ''' A read-only stream over the array itself; the bytes are not copied.
        ''' </summary>
        <Extension>
        Public Function ToMemoryStream(value As Byte()) As MemoryStream
            Return New MemoryStream(value, False)
        End Function

        ''' <summary>
        ''' True when every byte is zero; an empty array counts as all zero.
        ''' </summary>
        <Extension>
        Public Function ContainsOnlyNullBytes(value As Byte()) As Boolean
            Return value.All(Function(b) b = 0)
        End Function

        ''' <summary>
        ''' The index of the first occurrence of pattern in value, or -1.
        ''' </summary>
        <Extension>
        Public Function IndexOf(value As Byte(), pattern As Byte()) As Integer
            For i As Integer = 0 To value.Length - pattern.Length
                Dim j As Integer = 0
                Do While j < pattern.Length AndAlso value(i + j) = pattern(j)
                    j += 1
                Loop
                If j = pattern.Length Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Byte-for-byte equality; two Nothing arrays are equal.
        ''' </summary>
        Public Function IsEqual(first As Byte(), second As Byte()) As Boolean
            If first Is Nothing OrElse second Is Nothing Then Return first Is second
            Return first.SequenceEqual(second)
        End Function

        ''' <summary>
        ''' A new array holding first followed by second; Nothing counts as empty.
        ''' </summary>
        Public Function Append(first As Byte(), second As Byte()) As Byte()
            Return If(first, New Byte() {}).Concat(If(second, New Byte() {})).ToArray()
        End Function

    End Module
End Namespace
