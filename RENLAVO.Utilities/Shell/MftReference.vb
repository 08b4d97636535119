' Decodes a file reference from a binary stream: an eight-byte value split into a 48-bit entry
' number and a 16-bit sequence number. While the stream still has bytes, an optional file-size
' high word and an optional reparse tag follow. Optional values that are zero stay Nothing, and
' the JSON attributes omit them from serialized output.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
    Public Class MftReference
        Implements IBinaryTryReadable
        Private _entryId As ULong
        Private _sequenceNumber As UShort
        Private _fileSizeHigh As UInteger?
        Private _reparseTag As ReparseTag?
        Public ReadOnly Property EntryId As ULong
            Get
                Return _entryId
            End Get
        End Property
        Public ReadOnly Property SequenceNumber As UShort
            Get
                Return _sequenceNumber
            End Get
        End Property
        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        Public ReadOnly Property FileSizeHigh As UInteger?
            Get
                Return _fileSizeHigh
            End Get
        End Property
        <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
        <JsonConverter(GetType(HexStringJsonConverter))>
        Public ReadOnly Property ReparseTag As ReparseTag?
            Get
                Return _reparseTag
            End Get
        End Property
        Public Function TryRead(reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                Dim startPosition As Long = reader.BaseStream.Position

                If reader.CanRead(8) Then
                    Dim num As ULong = reader.ReadUInt64

                    ' A zero value counts as no reference and returns False, although the eight
                    ' bytes have already been consumed.
                    If num = Nothing Then
                        Return False
                    Else
                        ' For example, &H0003000000001234 gives EntryId &H1234 and SequenceNumber
                        ' 3.
                        _entryId = num And &HFFFFFFFFFFFFUL
                        _sequenceNumber = CUShort((num >> 48) And &HFFFFUL)
                        If reader.CanRead(4) Then
                            Dim fhigh As UInteger = reader.ReadUInt32
                            ' Zero converts to False, so a zero high word leaves FileSizeHigh as
                            ' Nothing and JSON output omits it.
                            If fhigh Then
                                _fileSizeHigh = fhigh
                            End If
                        End If
                        If reader.CanRead(4) Then
                            Dim tag As ReparseTag = reader.ReadUInt32
                            ' The same zero test applies to the tag, so a zero tag keeps
                            ' ReparseTag as Nothing.
                            If tag Then
                                _reparseTag = tag
                            End If
                        End If

                        Return True
                    End If
                Else
                    Return False
                End If
            Catch
                Return False
            End Try
        End Function
    End Class
End Namespace
