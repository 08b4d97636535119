' Converts between byte addresses and 512-byte block numbers; integer division drops the
' remainder, so address 1000 gives block 1.
Namespace SourceUtils
    Public Class Calculation

        Public Shared Function LbaFromAddress(ByVal address As Long) As Long
            Return address \ 512
        End Function

        Public Shared Function AddressFromLba(ByVal lbaCount As Long) As Long
            Return lbaCount * 512
        End Function
    End Class
End Namespace
