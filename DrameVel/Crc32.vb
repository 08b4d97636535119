''' <summary>
''' CRC-32 with the reflected polynomial &amp;HEDB88320. ComputeHash of the ASCII bytes "123456789"
''' gives &amp;HCBF43926, and of an empty array gives 0.
''' </summary>
Friend NotInheritable Class Crc32
    Private mCalcTable() As UInteger

    Sub New(Optional calcType As UInt32 = &HEDB88320UI)
        mCalcTable = GetCalcTable(calcType)

    End Sub

    Public Function BitLength() As Integer
        Return 32
    End Function
    Public Function ComputeHash(ba As Byte()) As UInteger
        Return ComputeHashFrom(&HFFFFFFFFUI, ba)
    End Function
    Public Function ComputeHashFrom(checksum As UInteger, ba As Byte()) As UInteger
        Return ComputeHashFromState(&HEDB88320UI, checksum, ba)
    End Function
    Public Function ComputeHashFromState(calcType As UInteger, checksum As UInteger, ba As Byte()) As UInteger
        ' The initial register &HFFFFFFFF and the final Not give the standard CRC-32. The checksum
        ' argument is the raw register, so a finished result must be inverted back before it is
        ' passed in to continue over more bytes.
        Return Not calc(GetCalcTable(calcType), checksum, ba, 0, ba.Length)
    End Function
    Private Function GetCalcTable(calcType As UInt32) As UInt32()
        ' Only the &HEDB88320 table is cached. Any other polynomial rebuilds its 256-entry table
        ' on every call.
        If calcType = &HEDB88320UI Then
            If mCalcTable IsNot Nothing Then
                Return mCalcTable
            End If
        End If

        Dim crcTable(255) As UInteger
        Dim crc As UInteger
        For i As UInteger = 0 To 255
            crc = i
            For j As Integer = 0 To 7
                If (crc And 1UI) = 1UI Then
                    crc = (crc >> 1) Xor calcType
                Else
                    crc = crc >> 1
                End If
            Next
            crcTable(i) = crc
        Next

        If calcType = &HEDB88320UI Then
            mCalcTable = crcTable
        End If

        Return crcTable
    End Function
    Private Shared Function calc(crcTable() As UInteger, checksum As UInteger, ByteArr() As Byte, position As Integer, length As Integer) As UInteger
        Dim crc As UInteger = checksum
        For i As Integer = position To position + (length - 1)
            ' The low byte of register Xor input selects the table entry, and the register then
            ' shifts right by 8.
            crc = crcTable((crc Xor ByteArr(i)) And 255) Xor (crc >> 8)
        Next
        Return crc
    End Function
End Class
