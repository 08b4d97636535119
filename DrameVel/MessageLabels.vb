''' <summary>
''' Returns fixed label strings, each looked up from StringResources2 by a constant id. Nothing is
''' cached, so every call repeats the lookup.
''' </summary>
Friend NotInheritable Class MessageLabels

   Friend Shared Function GetLabelOne() As String
      Return StringResources2.GetString(-1982327890)
   End Function

   Friend Shared Function GetLabelTwo() As String
      Return StringResources2.GetString(-1982327819)
   End Function

   Friend Shared Function GetLabelThree() As String
      Return StringResources2.GetString(-1982328063)
   End Function

   Friend Shared Function GetLabelFour() As String
      Return StringResources2.GetString(-1982327973)
   End Function

   Friend Shared Function GetLabelFive() As String
      Return StringResources2.GetString(-1982327959)
   End Function

   Friend Shared Function GetLabelSix() As String
      Return StringResources2.GetString(-1982327959)
   End Function

End Class
