''' <summary>
''' Turns a count of seconds since the Unix epoch into a DateTime, and clamps values outside the
''' DateTime range to MinValue or MaxValue.
''' </summary>
Friend NotInheritable Class UnixTimeConverter
    Friend Shared Function FromUnixSeconds(ByVal secondsSinceEpoch As Long) As DateTime
        If (secondsSinceEpoch = Nothing) OrElse _
               (secondsSinceEpoch < -62135596800) Then

            Return DateTime.MinValue
        ElseIf (secondsSinceEpoch > 253402300799) Then
            Return DateTime.MaxValue
        End If

        Dim secondsDelta As DateTime
        ' The start value has unspecified kind, so 86400 gives a time one day later with no time
        ' zone attached.
        Dim start As New DateTime(1970, 1, 1, 0, 0, 0)

        Try
            secondsDelta = start.AddSeconds(secondsSinceEpoch)
        Catch ex As Exception
            Return DateTime.MinValue
        End Try

        Return secondsDelta
    End Function 'FromUnixSeconds
End Class 'UnixTimeConverter
