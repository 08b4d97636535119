Imports System.Runtime.CompilerServices

Namespace Extensions
    Public Module FormatExtension

        Private ReadOnly Units As String() = {String.Empty, "bytes", "KB", "MB", "GB", "TB", "PB"}

        ''' <summary>
        ''' A byte count in the largest binary unit it fills: 512 gives "512 bytes", 1536 gives
        ''' "1.50 KB" (decimals places after the point above bytes).
        ''' </summary>
        <Extension>
        Public Function ToFormattedString(value As Long, Optional decimals As Integer = 2) As String
            Dim prefix As BinaryPrefix = BinaryPrefix.Byte
            Dim amount As Double = value
            Do While Math.Abs(amount) >= 1024 AndAlso prefix < BinaryPrefix.Petabyte
                amount /= 1024
                prefix += 1
            Loop
            If prefix = BinaryPrefix.Byte Then Return $"{value:N0} {Units(prefix)}"
            Return $"{amount.ToString("N" & decimals)} {Units(prefix)}"
        End Function

        ''' <summary>
        ''' Hours, minutes and seconds as hh:mm:ss, hours counting past 24: 1 day 2 h 3 min 4 s
        ''' gives "26:03:04".
        ''' </summary>
        <Extension>
        Public Function ToFormattedCompactString(value As TimeSpan) As String
            Return $"{CLng(Math.Floor(value.TotalHours)):00}:{value.Minutes:00}:{value.Seconds:00}"
        End Function

        ''' <summary>
        ''' True when index is a valid position in the list.
        ''' </summary>
        <Extension>
        Public Function HasIndexOf(Of T)(list As IList(Of T), index As Integer) As Boolean
            Return list IsNot Nothing AndAlso index >= 0 AndAlso index < list.Count
        End Function

    End Module
End Namespace
