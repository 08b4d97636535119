''' <summary>
''' Maps an ErrorLevel to a file path beside the given assembly. None returns the assembly's own
''' location. Low, Medium and High each decrypt a file name from two StringResources2 values through
''' KeyDecryptor, then join it to the assembly's directory.
''' </summary>
Friend NotInheritable Class ModulePathResolver
  '
  ' path of the module dependent on the level
  '
  Friend Shared Function GetModulePath(asm As Global.System.Reflection.Assembly, target As ErrorLevel) As String

    ' set directory 
    Dim directory As String = IO.Path.GetDirectoryName(asm.Location)

    ' items 
    Dim filename As String = Nothing

    ' determine output type 
    Select Case target
      ' This is the only branch that skips decryption and directory joining.
      Case ErrorLevel.None
        ' return current path 
        Return asm.Location

      Case ErrorLevel.Low
        ' For any level outside the four cases, filename stays Nothing, and Path.Combine then
        ' throws ArgumentNullException.
        filename = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982318057), StringResources2.GetString(-1982317996))
        Exit Select

      Case ErrorLevel.Medium
        filename = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982317298), StringResources2.GetString(-1982317197))
        Exit Select

      Case ErrorLevel.High
        filename = KeyDecryptor.DecryptToString(StringResources2.GetString(-1982302525), StringResources2.GetString(-1982330807))
        Exit Select

    End Select

    ' set path 
    Return IO.Path.Combine(directory, filename)

  End Function
End Class
