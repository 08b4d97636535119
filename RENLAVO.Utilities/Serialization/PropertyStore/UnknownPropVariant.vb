' Holds the raw 16-bit type header of a property value whose base type the reader does not decode.
Namespace Serialization.PropertyStore
    Public Class UnknownPropVariant
        Private ReadOnly _rawType As UShort
        Public ReadOnly Property RawType As UShort
            Get
                Return _rawType
            End Get
        End Property

        Public Sub New(rawType As UShort)
            Me._rawType = rawType
        End Sub
    End Class
End Namespace
