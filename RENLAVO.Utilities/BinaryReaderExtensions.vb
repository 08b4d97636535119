' Contracts for objects that fill themselves from a BinaryReader or a raw Stream: ReadFrom returns
' nothing, TryRead reports success as a Boolean, and the status forms also hand back a
' structure-typed code by reference.
Imports System.IO

Public Interface IBinaryReadable
    Sub ReadFrom(reader As BinaryReader)
End Interface

Public Interface IBinaryTryReadable
    Function TryRead(reader As BinaryReader) As Boolean
End Interface

Public Interface IStreamReadable
    Sub ReadFrom(inStream As Stream)
End Interface

Public Interface IStreamTryReadable
    Function TryRead(stream As Stream) As Boolean
End Interface

Public Interface IBinaryTryReadableWithStatus(Of TEnum As Structure)
    Function TryRead(reader As BinaryReader, ByRef status As TEnum) As Boolean
End Interface

Public Interface IStreamTryReadableWithStatus(Of TEnum As Structure)
    Function TryRead(stream As Stream, ByRef status As TEnum) As Boolean
End Interface

''' <summary>
''' In makes T contravariant, so an implementation for a base type also serves a derived one.
''' </summary>
Public Interface IBinaryTryReadable(Of In T)
    Function TryRead(reader As BinaryReader, value As T) As Boolean

End Interface

Public Interface IStreamTryReadable(Of In T)
    Function TryRead(stream As Stream, value As T) As Boolean
End Interface
