' Decodes LZ4 block data from one byte array into another through two public decoders that parse
' the same sequences and differ only in whether the first bytes of each match go out four or eight
' at a time. Each sequence is a token, optional length bytes, literals, a two-byte little-endian
' back distance and optional match-length bytes. Literals are copied with LZ4_memcpy or the
' two-array LZ4_wild_copy, and matches are expanded inside the destination with LZ4_write_32,
' LZ4_write_64 and the single-array LZ4_wild_copy. No state is kept between calls besides the two
' static tables.
Imports RENLAVO.Utilities
#Region ":: referenced namespaces"
#End Region
#Region ":: module options"
#End Region
Namespace Global.Common.Utilities.Compression
    Public Class LZ4
#Region ":: declarations"
    ''' <summary>
    ''' Both decoders index this with a match distance below 4; the entry is subtracted from the
    ''' match source position after the first four bytes are copied.
    ''' </summary>
    Private Shared ReadOnly s_DecTable32 As Integer()
    ''' <summary>
    ''' Only the 64 decoder indexes this, with a distance below 8; the entry is taken before copying
    ''' and subtracted once eight bytes are out.
    ''' </summary>
    Private Shared ReadOnly s_DecTable64 As Integer()
#End Region
#Region ":: constructor"
#End Region
#Region ":: methods"
        ''' <summary>
        ''' Decodes from src at src_0 into dst at dst_0, where dst_len must be the exact decoded
        ''' size. Returns the count of src bytes consumed, or that count negated on malformed input
        ''' or an out-of-range length or distance, so callers test the sign.
        ''' </summary>
        Public Shared Function LZ4_uncompress_safe32(src As Byte(), dst As Byte(), src_0 As Integer, dst_0 As Integer, dst_len As Integer) As Integer
            Dim _dec32table As Integer() = s_DecTable32
            Dim _size2 As Integer
            Dim _old_op As Integer
            Dim _srcPtr As Integer = src_0
            Dim _dstPtr As Integer = dst_0
            Dim _lenght As Integer
            Dim _offset As Integer
            Dim _written As Integer
            Dim _code As Byte
            Dim _dstEnd As Integer = _dstPtr + dst_len
            ' _cpy is the latest a match may end, _cend the latest a literal run may end unless it
            ' finishes the block, and past _bend match copying switches to the careful tail path.
            Dim _cpy As Integer = _dstEnd - 5
            Dim _cend As Integer = _dstEnd - 8
            Dim _bend As Integer = _dstEnd - 8 - 0
            Dim _srcEnd As Integer = src.Length
            Do
                If _srcPtr < 0 OrElse _srcPtr >= _srcEnd Then
                    GoTo _output_error
                End If
                _code = src(_srcPtr)
                _srcPtr += 1
                ' The high nibble is the literal count; 15 means length bytes follow, each 255
                ' adding 255 and continuing. Example: token 0xF2 then 255, 10 gives 15 + 255 + 10
                ' = 280 literals.
                _lenght = _code >> 4
                If _lenght = 15 Then
                    If _srcPtr >= _srcEnd Then
                        GoTo _output_error
                    End If
                    _size2 = src(_srcPtr)
                    _srcPtr += 1
                    Do While _size2 = 255
                        _lenght += 255
                        If _srcPtr >= _srcEnd Then
                            GoTo _output_error
                        End If
                        _size2 = src(_srcPtr)
                        _srcPtr += 1
                    Loop
                    _lenght += _size2
                End If
                ' Keeps the literal copies from reading past the end of src.
                If _lenght > _srcEnd - _srcPtr Then
                    GoTo _output_error
                End If
                _old_op = _dstPtr + _lenght
                ' Literals may end past _cend only by ending exactly at _dstEnd, the final
                ' literals-only sequence, which ends decoding. Example: dst_0 0 and dst_len 100
                ' give _cend 92; literals ending at 95 fail, and literals ending at 100 finish the
                ' block.
                If _old_op > _cend Then
                    If _old_op = _dstEnd Then
                        LZ4_memcpy(src, _srcPtr, dst, _dstPtr, _lenght)
                        _srcPtr += _lenght
                        Exit Do
                    Else
                        GoTo _output_error
                    End If
                End If
                If _dstPtr < _old_op Then
                    _written = LZ4_wild_copy(src, _srcPtr, dst, _dstPtr, _old_op)
                    _srcPtr += _written
                    _dstPtr += _written
                End If
                ' The two-array wild copy reports the full length after BlockCopy but 0 after its
                ' byte loops, so this step advances _srcPtr by what was not reported. Example: 5
                ' literals leave _dstPtr 5 short of _old_op and move _srcPtr on by 5; 20 literals
                ' leave nothing to add.
                _srcPtr -= _dstPtr - _old_op
                _dstPtr = _old_op
                If _srcEnd - _srcPtr < 2 Then
                    GoTo _output_error
                End If
                ' A match source before dst_0 would read bytes this call never wrote, so it is
                ' rejected. Example: output at 3 with distance 5 gives -2.
                _offset = _old_op - LZ4_read_16_le(src, _srcPtr)
                _srcPtr += 2
                If _offset < dst_0 Then
                    GoTo _output_error
                End If
                'Get matchlenght:
                _lenght = _code And 15
                ' The low nibble counts match bytes beyond the four always written first, extended
                ' the same way as the literal count. Example: nibble 2 means a six-byte match.
                If _lenght = 15 Then
                    Do While _srcPtr < _srcEnd AndAlso src(_srcPtr) = 255
                        _srcPtr += 1
                        _lenght += 255
                    Loop
                    If _srcPtr >= _srcEnd Then
                        GoTo _output_error
                    End If
                    _lenght += src(_srcPtr)
                    _srcPtr += 1
                End If
                ' A distance under 4 means source and destination overlap, so the first four bytes
                ' go one at a time, each reading a byte already in place. _offset is then pulled
                ' back by the table entry for that distance, and four more bytes are written
                ' without advancing _dstPtr, so later copies overwrite them.
                If _dstPtr - _offset < 4 Then
                    dst(_dstPtr + 0) = dst(_offset + 0)
                    dst(_dstPtr + 1) = dst(_offset + 1)
                    dst(_dstPtr + 2) = dst(_offset + 2)
                    dst(_dstPtr + 3) = dst(_offset + 3)
                    _dstPtr += 4
                    _offset += 4
                    _offset -= _dec32table(_dstPtr - _offset)
                    LZ4_write_32(dst, _offset, _dstPtr)
                    _dstPtr += 0
                    _offset -= 0
                Else
                    LZ4_write_32(dst, _offset, _dstPtr)
                    _dstPtr += 4
                    _offset += 4
                End If
                ' Four bytes are already out, so the match ends _lenght bytes further on. Example:
                ' nibble 2 with _dstPtr at 44 gives _old_op 46.
                _old_op = _dstPtr + _lenght - 0
                ' Near the end of dst, a match ending past _cpy is an error; otherwise the wild
                ' copy runs only up to _cend and single bytes finish the match, so this step
                ' writes nothing past _old_op.
                If _old_op > _bend Then
                    If _old_op > _cpy Then
                        GoTo _output_error
                    End If
                    If _dstPtr < _cend Then
                        _written = LZ4_wild_copy(dst, _offset, _dstPtr, _cend)
                        _offset += _written
                        _dstPtr += _written
                    End If
                    Do While _dstPtr < _old_op
                        dst(_dstPtr) = dst(_offset)
                        _offset += 1
                        _dstPtr += 1
                    Loop
                    _dstPtr = _old_op
                Else
                    If _dstPtr < _old_op Then
                        LZ4_wild_copy(dst, _offset, _dstPtr, _old_op)
                    End If
                    _dstPtr = _old_op
                End If
            Loop
            Return _srcPtr - src_0
_output_error:
            Return -(_srcPtr - src_0)
        End Function
        ''' <summary>
        ''' Uses the same parsing, checks and return convention as LZ4_uncompress_safe32, but
        ''' matches start with eight bytes rather than four, and _bend sits twelve bytes before the
        ''' end.
        ''' </summary>
        Public Shared Function LZ4_uncompress_safe64(src As Byte(), dst As Byte(), src_0 As Integer, dst_0 As Integer, dst_len As Integer) As Integer
            Dim _dec32table As Integer() = s_DecTable32
            Dim _dec64table As Integer() = s_DecTable64
            Dim _srcPtr As Integer = src_0
            Dim _dstPtr As Integer = dst_0
            Dim _length As Integer
            Dim _offset As Integer
            Dim _size2 As Integer
            Dim _old_op As Integer
            Dim _written As Integer
            Dim _bak As Integer
            Dim _code As UInt32
            Dim _dstEnd As Integer = _dstPtr + dst_len
            Dim _cpy As Integer = _dstEnd - 5
            Dim _cend As Integer = _dstEnd - 8
            Dim _bend As Integer = _dstEnd - 8 - 4
            Dim _srcEnd As Integer = src.Length
            Do
                If _srcPtr < 0 OrElse _srcPtr >= _srcEnd Then
                    GoTo _output_error
                End If
                _code = src(_srcPtr)
                _srcPtr += 1
                _length = CByte(_code >> 4)
                If _length = 15 Then
                    If _srcPtr >= _srcEnd Then
                        GoTo _output_error
                    End If
                    _size2 = src(_srcPtr)
                    _srcPtr += 1
                    Do While _size2 = 255
                        _length += 255
                        If _srcPtr >= _srcEnd Then
                            GoTo _output_error
                        End If
                        _size2 = src(_srcPtr)
                        _srcPtr += 1
                    Loop
                    _length += _size2
                End If
                If _length > _srcEnd - _srcPtr Then
                    GoTo _output_error
                End If
                _old_op = _dstPtr + _length
                If _old_op > _cend Then
                    If _old_op = _dstEnd Then
                        LZ4_memcpy(src, _srcPtr, dst, _dstPtr, _length)
                        _srcPtr += _length
                        Exit Do
                    Else
                        GoTo _output_error
                    End If
                End If
                If _dstPtr < _old_op Then
                    _written = LZ4_wild_copy(src, _srcPtr, dst, _dstPtr, _old_op)
                    _srcPtr += _written
                    _dstPtr += _written
                End If
                _srcPtr -= _dstPtr - _old_op
                _dstPtr = _old_op
                If _srcEnd - _srcPtr < 2 Then
                    GoTo _output_error
                End If
                _offset = _old_op - LZ4_read_16_le(src, _srcPtr)
                _srcPtr += 2
                If _offset < dst_0 Then
                    GoTo _output_error
                End If
                'Get matchlenght:
                _length = CByte(_code And 15UL)
                If _length = 15 Then
                    Do While _srcPtr < _srcEnd AndAlso src(_srcPtr) = 255
                        _srcPtr += 1
                        _length += 255
                    Loop
                    If _srcPtr >= _srcEnd Then
                        GoTo _output_error
                    End If
                    _length += src(_srcPtr)
                    _srcPtr += 1
                End If
                ' For a distance under 8, _bak is looked up before the pointers move, four bytes
                ' are copied singly, _offset is realigned by the 32 table for four more, and
                ' _offset is finally pulled back by _bak. From 8 up, the eight source bytes end
                ' before the destination, so one copy serves.
                If _dstPtr - _offset < 8 Then
                    _bak = _dec64table(_dstPtr - _offset)
                    dst(_dstPtr + 0) = dst(_offset + 0)
                    dst(_dstPtr + 1) = dst(_offset + 1)
                    dst(_dstPtr + 2) = dst(_offset + 2)
                    dst(_dstPtr + 3) = dst(_offset + 3)
                    _dstPtr += 4
                    _offset += 4
                    _offset -= _dec32table(_dstPtr - _offset)
                    LZ4_write_32(dst, _offset, _dstPtr)
                    _dstPtr += 4
                    _offset -= _bak
                Else
                    LZ4_write_64(dst, _offset, _dstPtr)
                    _dstPtr += 8
                    _offset += 8
                End If
                ' Eight bytes are out but four belong to the minimum match, so four count against
                ' _length. Example: nibble 2 starting at 40 gives _dstPtr 48 and _old_op 46;
                ' nothing more is copied and _dstPtr steps back to 46, leaving two extra bytes for
                ' the next sequence to overwrite.
                _old_op = _dstPtr + _length - 4
                If _old_op > _bend Then
                    If _old_op > _cpy Then
                        GoTo _output_error
                    End If
                    If _dstPtr < _cend Then
                        _written = LZ4_wild_copy(dst, _offset, _dstPtr, _cend)
                        _offset += _written
                        _dstPtr += _written
                    End If
                    Do While _dstPtr < _old_op
                        dst(_dstPtr) = dst(_offset)
                        _offset += 1
                        _dstPtr += 1
                    Loop
                    _dstPtr = _old_op
                Else
                    If _dstPtr < _old_op Then
                        LZ4_wild_copy(dst, _offset, _dstPtr, _old_op)
                    End If
                    _dstPtr = _old_op
                End If
            Loop
            Return _srcPtr - src_0
_output_error:
            Return -(_srcPtr - src_0)
        End Function
        ''' <summary>
        ''' Copies a literal run between arrays: BlockCopy from 16 bytes up, otherwise unrolled
        ''' eights and fours, then single bytes. Example: 13 bytes go as 8, 4 and 1.
        ''' </summary>
        Private Shared Sub LZ4_memcpy(src As Byte(), srcPtr As Integer, dst As Byte(), dstPtr As Integer, lenght As Integer)
            If lenght >= 16 Then
                System.Buffer.BlockCopy(src, srcPtr, dst, dstPtr, lenght)
            Else
                Do While lenght >= 8
                    dst(dstPtr) = src(srcPtr)
                    dst(dstPtr + 1) = src(srcPtr + 1)
                    dst(dstPtr + 2) = src(srcPtr + 2)
                    dst(dstPtr + 3) = src(srcPtr + 3)
                    dst(dstPtr + 4) = src(srcPtr + 4)
                    dst(dstPtr + 5) = src(srcPtr + 5)
                    dst(dstPtr + 6) = src(srcPtr + 6)
                    dst(dstPtr + 7) = src(srcPtr + 7)
                    lenght -= 8
                    srcPtr += 8
                    dstPtr += 8
                Loop
                Do While lenght >= 4
                    dst(dstPtr) = src(srcPtr)
                    dst(dstPtr + 1) = src(srcPtr + 1)
                    dst(dstPtr + 2) = src(srcPtr + 2)
                    dst(dstPtr + 3) = src(srcPtr + 3)
                    lenght -= 4
                    srcPtr += 4
                    dstPtr += 4
                Loop
                Do While lenght > 0
                    dst(dstPtr) = src(srcPtr)
                    srcPtr += 1
                    dstPtr += 1
                    lenght -= 1
                Loop
            End If
        End Sub

        ''' <summary>
        ''' Copies the highest byte first, so when the destination is one to three bytes after the
        ''' source, each source byte is read before it is overwritten.
        ''' </summary>
        Private Shared Sub LZ4_write_32(buffer As Byte(), srcPtr As Integer, dstPtr As Integer)
            buffer(dstPtr + 3) = buffer(srcPtr + 3)
            buffer(dstPtr + 2) = buffer(srcPtr + 2)
            buffer(dstPtr + 1) = buffer(srcPtr + 1)
            buffer(dstPtr) = buffer(srcPtr)
        End Sub
        Private Shared Sub LZ4_write_64(buffer As Byte(), srcPtr As Integer, dstPtr As Integer)
            buffer(dstPtr + 7) = buffer(srcPtr + 7)
            buffer(dstPtr + 6) = buffer(srcPtr + 6)
            buffer(dstPtr + 5) = buffer(srcPtr + 5)
            buffer(dstPtr + 4) = buffer(srcPtr + 4)
            buffer(dstPtr + 3) = buffer(srcPtr + 3)
            buffer(dstPtr + 2) = buffer(srcPtr + 2)
            buffer(dstPtr + 1) = buffer(srcPtr + 1)
            buffer(dstPtr) = buffer(srcPtr)
        End Sub
        ''' <summary>
        ''' Example: bytes 0x34 then 0x12 give 0x1234, which is 4660.
        ''' </summary>
        Private Shared Function LZ4_read_16_le(buffer As Byte(), offset As Integer) As UInt16
            Dim _low As Byte = buffer(offset)
            Return CUShort(_low Or CInt(buffer(offset + 1)) << 8)
        End Function
        ''' <summary>
        ''' Fills from dstPtr up to dstEnd, reading from srcPtr in the same buffer, where dstPtr -
        ''' srcPtr is the match distance and may be shorter than the fill. From 16 up the fill goes
        ''' in distance-sized chunks, so no BlockCopy overlaps itself; shorter distances use the
        ''' byte loops, which read bytes after they are written and so repeat the pattern. Always
        ''' returns the fill length.
        ''' </summary>
        Private Shared Function LZ4_wild_copy(buffer As Byte(), srcPtr As Integer, dstPtr As Integer, dstEnd As Integer) As Integer
            Dim _written As Integer = dstPtr - srcPtr
            Dim _remaining As Integer = dstEnd - dstPtr
            Dim _result As Integer = _remaining
            If _written >= 16 Then
                ' Example: distance 20 with fill 12 is one BlockCopy; fill 50 copies 20 and 20,
                ' then the last 10 in the loops below.
                If _written >= _remaining Then
                    System.Buffer.BlockCopy(buffer, srcPtr, buffer, dstPtr, _remaining)
                    Return _result
                End If
                Do
                    System.Buffer.BlockCopy(buffer, srcPtr, buffer, dstPtr, _written)
                    srcPtr += _written
                    dstPtr += _written
                    _remaining -= _written
                Loop While _remaining >= _written
            End If
            Do While _remaining >= 4
                buffer(dstPtr) = buffer(srcPtr)
                buffer(dstPtr + 1) = buffer(srcPtr + 1)
                buffer(dstPtr + 2) = buffer(srcPtr + 2)
                buffer(dstPtr + 3) = buffer(srcPtr + 3)
                dstPtr += 4
                srcPtr += 4
                _remaining -= 4
            Loop
            Do While _remaining > 0
                buffer(dstPtr) = buffer(srcPtr)
                srcPtr += 1
                dstPtr += 1
                _remaining -= 1
            Loop
            Return _result
        End Function
        ''' <summary>
        ''' Copies dstEnd - dstPtr bytes across arrays, returning that count after BlockCopy (16 or
        ''' more) but 0 after the byte loops; the decoders compensate afterwards.
        ''' </summary>
        Private Shared Function LZ4_wild_copy(src As Byte(), srcPtr As Integer, dst As Byte(), dstPtr As Integer, dstEnd As Integer) As Integer
            Dim _size As Integer = dstEnd - dstPtr
            If _size >= 16 Then
                System.Buffer.BlockCopy(src, srcPtr, dst, dstPtr, _size)
            Else
                Do While _size >= 4
                    dst(dstPtr) = src(srcPtr)
                    dst(dstPtr + 1) = src(srcPtr + 1)
                    dst(dstPtr + 2) = src(srcPtr + 2)
                    dst(dstPtr + 3) = src(srcPtr + 3)
                    _size -= 4
                    srcPtr += 4
                    dstPtr += 4
                Loop
                Do While _size > 0
                    dst(dstPtr) = src(srcPtr)
                    srcPtr += 1
                    dstPtr += 1
                    _size -= 1
                Loop
            End If
            Return _size
        End Function
#End Region
#Region ":: properties"
#End Region
    End Class
End Namespace
