Imports System.IO
Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module StreamExtension

        ''' <summary>
        ''' True when offset lies inside the stream (0 to Length - 1).
        ''' </summary>
        <Extension>
        Public Function HasOffset(stream As Stream, offset As Long) As Boolean
            Return offset >= 0 AndAlso offset < stream.Length
        End Function

    End Module
End Namespace
