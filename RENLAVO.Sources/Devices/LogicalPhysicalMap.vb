' Holds one pairing of a logical name string with a physical integer through two plain read-write
' properties backed by private fields, with no validation.
Namespace Devices
Public Class LogicalPhysicalMap
    Public Property Logical() As String
        Get
            Return m_Logical
        End Get
        Set(value As String)
            m_Logical = value
        End Set
    End Property
    Private m_Logical As String

    Public Property Physical() As Integer
        Get
            Return m_Physical
        End Get
        Set(value As Integer)
            m_Physical = value
        End Set
    End Property
    Private m_Physical As Integer
End Class
End Namespace
