''' <summary>
''' The program file AssemblyCache keeps its licence timestamp with; the writing itself is left to
''' the hidden code runner, as ReflectionInvoker does.
''' </summary>
Friend NotInheritable Class FileHelper

    Friend Shared Function FindPrimaryFile(location As String) As IO.FileInfo
        Return New IO.FileInfo(location)
    End Function

    Friend Shared Sub WriteTimestampStream(file As IO.FileInfo, record As DataRecord, streamKey As String)
        ResourceLoader.GetInstance().aty(ResourceLoader.GetResourceStream(), "", New Object() {file, record, streamKey})
    End Sub

End Class
