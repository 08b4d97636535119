' Splits a 64-bit Snowflake ID into its bit fields once, in the constructor, and exposes them
' through read-only properties. Only Decode writes the fields, so an instance does not change
' after it is built, and IsValid reports whether decoding finished without an exception.
Namespace Decoders.Twitter

    ' https://github.com/twitterdev/incoming_format_change/blob/master/SnowflakeDecoders/python/decodesnowflake.py

    Public Class Snowflake

        Private _id As Long
        Private _isValid As Boolean = True
        Private _milliseconds As Long
        Private _timestamp As DateTime
        Private _sequenceNumber As Integer
        Private _workerId As Integer
        Private _datacenterId As Integer

        Sub New(id As Long)
            Decode(id)
        End Sub


        Public ReadOnly Property Id As Long
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return _isValid
            End Get
        End Property

        Public ReadOnly Property Milliseconds As Long
            Get
                Return _milliseconds
            End Get
        End Property

        Public ReadOnly Property SequenceNumber As Integer
            Get
                Return _sequenceNumber
            End Get
        End Property

        Public ReadOnly Property Timestamp As DateTime
            Get
                Return _timestamp
            End Get
        End Property

        Public ReadOnly Property WorkerId As Integer
            Get
                Return _workerId
            End Get
        End Property

        Public ReadOnly Property DataCenterId As Integer
            Get
                Return _datacenterId
            End Get
        End Property


        Private Sub Decode(id As Long)
            Try
                _id = id
                ' The mask keeps bits 22 to 62 and drops the sign bit, so the result is never
                ' negative; e.g. id 4608007 = (1<<22)+(3<<17)+(5<<12)+7 decodes to 1 ms,
                ' datacenter 3, worker 5, sequence 7.
                _milliseconds = (id And 9223372036850581504) >> 22
                ' Bits 17 to 21, range 0 to 31.
                _datacenterId = (id And 4063232) >> 17
                ' Bits 12 to 16, range 0 to 31.
                _workerId = (id And 126976) >> 12
                ' Low 12 bits, range 0 to 4095.
                _sequenceNumber = (id And 4095)
                _timestamp = FromMillis(_milliseconds)
            Catch ex As Exception
                ' Fields assigned before the exception keep their values and the rest stay at
                ' their defaults, so check IsValid before trusting them.
                _isValid = False
            End Try
        End Sub

        Private Function FromMillis(millis As Long) As DateTime
            ' Milliseconds counts from a fixed offset, which is added back so the value can be
            ' read as Unix epoch milliseconds.
            Return DateConverter.FromUnixMilliseconds(millis + 1288834974657)
        End Function

    End Class


End Namespace
