' Disposable contract for reading and writing bytes by index, with a position, a flush and a
' clone. ReadByteAt returns its byte through an Out parameter.
Imports System.Runtime.InteropServices

Friend Interface IByteStream
    Inherits IDisposable

    Function GetPosition() As Integer
    Sub ReadByteAt(index As Integer, <Out> ByRef value As Byte)
    Sub WriteByteAt(index As Integer, ByRef value As Byte)
    Sub Flush()
    Function Clone() As IByteStream

End Interface
