''' <summary>
''' Computes a 32-bit hash over the first length bytes of a byte array, plus a 16-bit variant that
''' keeps only the low half. Bytes are read in 12-byte blocks, and each block is split into three
''' little-endian 32-bit words. Those words are added into three running values, which HashMixin
''' then scrambles. The 0 to 11 leftover bytes and the total length are folded in the same way
''' before one final mix, and the third running value is the result. All additions wrap modulo 2^32
''' by widening to 64 bits and masking, because UInt32 overflow throws when VB's integer overflow
''' checks are on.
''' </summary>
Friend NotInheritable Class JenkinsHash

    ''' <summary>
    ''' Both public entry points use seed 0, so equal byte runs always give equal hashes. buffer
    ''' must hold at least length bytes or indexing throws IndexOutOfRangeException; bytes past
    ''' length are ignored.
    ''' </summary>
    Public Shared Function Hash32(buffer As Byte(), length As UInt32) As UInt32
        Return Hash32(buffer, length, 0UI)
    End Function

    ''' <summary>
    ''' Truncates rather than folds: a 32-bit hash of &amp;H12345678 yields &amp;H5678, so inputs
    ''' whose hashes differ only in the high 16 bits collide here.
    ''' </summary>
    Public Shared Function Hash16(buffer As Byte(), length As UInt32) As UInt16
        Return CUShort(Hash32(buffer, length, 0UI) And &HFFFFUI)
    End Function

    Private Shared Function Hash32(buffer As Byte(), length As UInt32, initValue As UInt32) As UInt32
        Dim index As Integer = 0
        Dim h1, h2, h3 As UInt32
        Dim remaining As UInteger = length

        ' h1 and h2 start from the same fixed constant and h3 from the seed. Changing any of these
        ' changes every hash value, so stored or compared hashes would no longer match.
        h1 = &H9E3779B9UI
        h2 = h1
        h3 = initValue

        ' Example: length 14 runs this loop once for bytes 0 to 11 and leaves remaining 2 with
        ' index 12.
        While remaining >= 12
            ' Bytes 0 to 3 of the block form a little-endian word, with the first byte lowest. The
            ' sum is taken in UInt64 and masked to its low 32 bits so it wraps instead of
            ' overflowing. h2 and h3 take bytes 4 to 7 and 8 to 11 the same way.
            h1 = CUInt((CULng(h1) + buffer(index) + (CULng(buffer(index + 1)) << 8) + (CULng(buffer(index + 2)) << 16) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)

            h2 = CUInt((CULng(h2) + buffer(index + 4) + (CULng(buffer(index + 5)) << 8) + (CULng(buffer(index + 6)) << 16) + (CULng(buffer(index + 7)) << 24)) And &HFFFFFFFFUL)

            h3 = CUInt((CULng(h3) + buffer(index + 8) + (CULng(buffer(index + 9)) << 8) + (CULng(buffer(index + 10)) << 16) + (CULng(buffer(index + 11)) << 24)) And &HFFFFFFFFUL)

            ' Mixing after each block makes every later block's contribution depend on all earlier
            ' ones.
            HashMixin(h1, h2, h3)

            index += 12
            remaining -= 12UI
        End While

        ' The full length, not the leftover count, is added here. As a result, inputs that differ
        ' only by trailing zero bytes still hash differently, for example {1} with length 1 versus
        ' {1, 0} with length 2.
        h3 = CUInt((CULng(h3) + length) And &HFFFFFFFFUL)
        ' VB Select Case does not fall through, so each case adds every leftover byte itself. With
        ' remaining 0 nothing is added. Continuing the example, remaining 2 adds buffer(13) << 8
        ' and buffer(12) to h1.
        Select Case remaining
            Case 11
                ' Leftover bytes 8 to 10 go into h3 shifted by 8, 16 and 24, one position above
                ' their place in a full block, so the low byte of h3 carries only the length added
                ' above.
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 10)) << 24)) And &HFFFFFFFFUL)
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 9)) << 16)) And &HFFFFFFFFUL)
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 8)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 7)) << 24)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 6)) << 16)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 10
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 9)) << 16)) And &HFFFFFFFFUL)
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 8)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 7)) << 24)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 6)) << 16)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 9
                h3 = CUInt((CULng(h3) + (CULng(buffer(index + 8)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 7)) << 24)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 6)) << 16)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 8
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 7)) << 24)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 6)) << 16)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 7
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 6)) << 16)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 6
                h2 = CUInt((CULng(h2) + (CULng(buffer(index + 5)) << 8)) And &HFFFFFFFFUL)
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 5
                h2 = CUInt((CULng(h2) + buffer(index + 4)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 4
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 3)) << 24)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 3
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 2)) << 16)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 2
                h1 = CUInt((CULng(h1) + (CULng(buffer(index + 1)) << 8)) And &HFFFFFFFFUL)
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
            Case 1
                h1 = CUInt((CULng(h1) + buffer(index)) And &HFFFFFFFFUL)
                Exit Select
        End Select

        ' The final mix runs even when length is 0, so an empty input returns a value scrambled
        ' from the starting constants rather than the seed itself.
        HashMixin(h1, h2, h3)

        Return h3
    End Function

    ''' <summary>
    ''' Scrambles the three values in place through ByRef in nine steps. In each step one value
    ''' subtracts the other two, then XORs in a shifted copy of one of them. The order matters
    ''' because each step reads values the previous steps just changed.
    ''' </summary>
    Private Shared Sub HashMixin(ByRef a As UInt32, ByRef b As UInt32, ByRef c As UInt32)
        ' Subtraction is done in Int64 and masked so a negative difference wraps: with a = 1 and b
        ' = 2, the result -1 masks to 4294967295.
        a = CUInt((CLng(a) - b) And &HFFFFFFFFL)
        a = CUInt((CLng(a) - c) And &HFFFFFFFFL)
        ' Shifts bind tighter than Xor in VB, so this is a Xor (c >> 13). Shifts on UInt32 drop
        ' bits instead of throwing, so they need no masking.
        a = a Xor c >> 13
        b = CUInt((CLng(b) - c) And &HFFFFFFFFL)
        b = CUInt((CLng(b) - a) And &HFFFFFFFFL)
        b = b Xor a << 8
        c = CUInt((CLng(c) - a) And &HFFFFFFFFL)
        c = CUInt((CLng(c) - b) And &HFFFFFFFFL)
        c = c Xor b >> 13
        a = CUInt((CLng(a) - b) And &HFFFFFFFFL)
        a = CUInt((CLng(a) - c) And &HFFFFFFFFL)
        a = a Xor c >> 12
        b = CUInt((CLng(b) - c) And &HFFFFFFFFL)
        b = CUInt((CLng(b) - a) And &HFFFFFFFFL)
        b = b Xor a << 16
        c = CUInt((CLng(c) - a) And &HFFFFFFFFL)
        c = CUInt((CLng(c) - b) And &HFFFFFFFFL)
        c = c Xor b >> 5
        a = CUInt((CLng(a) - b) And &HFFFFFFFFL)
        a = CUInt((CLng(a) - c) And &HFFFFFFFFL)
        a = a Xor c >> 3
        b = CUInt((CLng(b) - c) And &HFFFFFFFFL)
        b = CUInt((CLng(b) - a) And &HFFFFFFFFL)
        b = b Xor a << 10
        c = CUInt((CLng(c) - a) And &HFFFFFFFFL)
        c = CUInt((CLng(c) - b) And &HFFFFFFFFL)
        c = c Xor b >> 15
    End Sub

End Class
