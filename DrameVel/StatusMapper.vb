''' <summary>
''' Maps a JobStatus to an ErrorKind2 in one Select Case.
''' </summary>
Friend NotInheritable Class StatusMapper

  ' map the job status to the error kind 
  Friend Shared Function MapJobStatus(status As JobStatus) As ErrorKind2
    Select Case status
      Case JobStatus.Unknown : Return ErrorKind2.Unknown
      Case JobStatus.InputError : Return ErrorKind2.InputError
      Case JobStatus.OutputError : Return ErrorKind2.OutputError
      ' Cancelled, Completed, Paused, Queued, Failed and Running all give None. Failed is
      ' included, so only Unknown, InputError and OutputError produce an error kind.
      Case JobStatus.Cancelled : Return ErrorKind2.None
      Case JobStatus.Completed : Return ErrorKind2.None
      Case JobStatus.Paused : Return ErrorKind2.None
      Case JobStatus.Queued : Return ErrorKind2.None
      Case JobStatus.Failed : Return ErrorKind2.None
      Case JobStatus.Running : Return ErrorKind2.None
      ' Values not listed map to Unknown.
      Case Else : Return ErrorKind2.Unknown
    End Select
  End Function

End Class
