''' <summary>The per-user folder GuidStore keeps its file in.</summary>
Friend NotInheritable Class AppDataPaths

    Private ReadOnly _info As AssemblyInfo

    Public Sub New(info As AssemblyInfo)
        _info = info
    End Sub

    Public Function GetLocalDataPath() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
    End Function

    ''' <summary>The company folder, then the product's GUID hashed so that it is not shown plainly.</summary>
    Public Function GetHashedDataPath() As String
        Dim hash As Byte() = RENLAVO.Utilities.Cryptography.Hashing.HMACMD5(Text.Encoding.UTF8.GetBytes(_info.GetGuid()))
        Return IO.Path.Combine(_info.GetCompany(), System.BitConverter.ToString(hash).Replace("-", String.Empty))
    End Function

End Class
