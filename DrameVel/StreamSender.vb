''' <summary>
''' Each method hands a freshly fetched resource stream to the shared loader, together with a fixed
''' entry name.
''' </summary>
Friend NotInheritable Class StreamSender

  ''' <summary>
  ''' The command is passed as the single element of the argument array. The other methods pass
  ''' Nothing.
  ''' </summary>
  Friend Shared Sub SendPayload(ByVal command As AppCommand)
    Dim args As Object() = New Object() {command}
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "Ub+2P-n-W9", args)
  End Sub

  Private Shared Sub RunAction1()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "E%N[q-n-Wh", Nothing)
  End Sub

  Private Shared Sub RunAction2()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "&1oLf-n-Wf", Nothing)
  End Sub

  Private Shared Sub RunAction3()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "3\;s;-n-W<", Nothing)
  End Sub

  Private Shared Sub RunAction4()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "Z7R[^-n-W;", Nothing)
  End Sub

  Private Shared Sub RunAction5()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "5:nK@-n-W@", Nothing)
  End Sub

  Private Shared Sub RunAction6()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "].GWg-n-VR", Nothing)
  End Sub

  Private Shared Sub RunAction7()
    ResourceLoader.GetInstance().Execute(ResourceLoader.GetResourceStream(), "V(F;Q-n-VG", Nothing)
  End Sub

End Class
