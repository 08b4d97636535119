''' <summary>
''' 日時文字列に関する処理を行う
''' </summary>
Friend NotInheritable Class TimestampFormatter
#Region "公開メソッド"

    ''' <summary>
    ''' 現在日時の文字列を求める
    ''' </summary>
    ''' <returns>文字列</returns>
    Public Shared Function GetCurrentTimestamp() As String
        Dim dtb As DateTimeOffset = DateTimeOffset.Now
        ' Formats the local time with its offset using a resource format string under the current
        ' culture.
        Return String.Format(StringResources2.GetString(-1982297180), dtb)
    End Function

#End Region
End Class
