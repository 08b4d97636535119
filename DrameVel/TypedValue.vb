''' <summary>
''' Pairs a serial type with the stream position where it was read. ToString formats both.
''' </summary>
Friend NotInheritable Class TypedValue
    Private _kind As SerialType

    Private _position As Long

    Public Function GetSerialType() As SerialType
        Return Me._kind
    End Function

    Public Function GetName() As String
        Return Me._kind.ToString()
    End Function

    Public Sub SetKind(ByVal value As SerialType)
        Me._kind = value
    End Sub

    Public Function GetPosition() As Long
        Return Me._position
    End Function

    Public Sub SetPosition(ByVal value As Long)
        Me._position = value
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format(StringResources2.GetString(-1982254977), Me.GetSerialType(), Me.GetPosition())
    End Function
End Class
