''' <summary>
''' Gives derived classes two protected delegate fields: a state callback taking a Boolean, an
''' Integer and two Longs, and a message callback taking a FileKind and a String.
''' </summary>
Friend MustInherit Class EventSourceBase
    Protected StateChanged As EventSourceBase.StateChangedHandler
    Protected MessageReceived As EventSourceBase.MessageHandler
    Public Delegate Sub StateChangedHandler(ByVal p0 As Boolean, ByVal p1 As Integer, ByVal p2 As Long, ByVal p3 As Long)
    Public Delegate Sub MessageHandler(ByVal p0 As FileKind, ByVal p1 As String)
End Class
