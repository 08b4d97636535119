' Holds the values shared by every kind of hidden item: the source HiddenItemId, its Id and
' Version, an optional name and a text encoding. Subclasses get all of these through the
' constructor and fill their own fields later in TryRead, which reads the bytes of the same
' HiddenItemId.
Namespace Shell
    Public MustInherit Class HiddenItem

        Protected Const HeaderSize As Integer = 8
        Protected _encoding As System.Text.Encoding

        Protected _hiddenItemId As HiddenItemId
        Protected _id As HiddenId
        <Newtonsoft.Json.JsonConverter(GetType(HexStringJsonConverter))>
        Public ReadOnly Property Id As HiddenId
            Get
                Return _id
            End Get
        End Property

        Protected _version As UInt16
        Public ReadOnly Property Version As UInt16
            Get
                Return _version
            End Get
        End Property

        Protected _name As String
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' Rejects a null id or encoding, but name may be Nothing; every subclass shown passes
        ''' Nothing.
        ''' </summary>
        Public Sub New(hiddenItemId As HiddenItemId, name As String, encoding As System.Text.Encoding)

            If hiddenItemId Is Nothing Then Throw New ArgumentNullException("hiddenItemId")
            If encoding Is Nothing Then Throw New ArgumentNullException("encoding")

            Me._hiddenItemId = hiddenItemId
            Me._name = name
            Me._encoding = encoding
            Me._id = hiddenItemId.Id
            Me._version = hiddenItemId.Version

        End Sub

        Public MustOverride Function TryRead() As Boolean

    End Class
End Namespace
