Namespace Global.Common.Utilities.Compression
    Partial Public Class LZ4

        ''' <summary>
        ''' The LZ4 corrections for a match closer than 4 (32) or 8 (64) bytes, indexed by the
        ''' distance: they move the match source back so the repeated copy keeps the pattern.
        ''' </summary>
        Shared Sub New()
            s_DecTable32 = {0, 3, 2, 3, 0, 0, 0, 0}
            s_DecTable64 = {0, 0, 0, -1, 0, 1, 2, 3}
        End Sub

    End Class
End Namespace
