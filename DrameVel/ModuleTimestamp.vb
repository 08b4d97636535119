''' <summary>
''' One entry of a licence profile: the framework it is for and its date. Only the hidden code fills
''' it.
''' </summary>
Friend NotInheritable Class ModuleTimestamp

    Private ReadOnly _identifier As UShort
    Private ReadOnly _timestamp As Date

    Public ReadOnly Property Identifier As UShort
        Get
            Return _identifier
        End Get
    End Property

    Public ReadOnly Property Timestamp As Date
        Get
            Return _timestamp
        End Get
    End Property

End Class
