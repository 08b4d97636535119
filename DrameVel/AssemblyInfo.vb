Friend NotInheritable Class AssemblyInfo

#Region " Properties "

    Private ReadOnly _assembly As System.Reflection.Assembly

    Private _company As String = String.Empty
    Private _product As String = String.Empty
    Private _guid As String = String.Empty
    Private _version As Version = Nothing

#End Region

#Region " CTor"

    Public Sub New(ByVal assembly As Reflection.Assembly)

        _assembly = assembly
        LoadAttributes()

    End Sub

#End Region

#Region "Public Methods"

    Public Function GetCompany() As String
        Return _company
    End Function

    Public Function GetProduct() As String
        Return _product
    End Function

    Public Function GetGuid() As String
        Return _guid
    End Function

    Public Function GetVersion() As Version
        Return _version
    End Function

    Public Function GetPublicKeyToken2() As Byte()
        Return _assembly.GetName.GetPublicKeyToken()
    End Function

    Public Function GetPublicKey2() As Byte()
        Return _assembly.GetName.GetPublicKey()
    End Function

#End Region

#Region "ToString "

    Public Overrides Function ToString() As String

        Return String.Format(StringResources2.GetString(-1982322739), GetCompany(), GetProduct(), GetGuid(), GetVersion())

    End Function

#End Region

#Region " Private Methods "

    Private Sub LoadAttributes()
        Try
            Dim guidAttr = DirectCast(_assembly.GetCustomAttributes(GetType(Runtime.InteropServices.GuidAttribute), True)(0), Runtime.InteropServices.GuidAttribute)
            Dim guidText = StringResources2.GetString(-1982322924) & guidAttr.Value & StringResources2.GetString(-1982322932)
            _guid = guidText

            Dim companyAttr = DirectCast(_assembly.GetCustomAttributes(GetType(Reflection.AssemblyCompanyAttribute), True)(0), Reflection.AssemblyCompanyAttribute)
            _company = companyAttr.Company

            Dim productAttr = DirectCast(_assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), True)(0), Reflection.AssemblyProductAttribute)
            _product = productAttr.Product

            Dim fileVersionAttr = DirectCast(_assembly.GetCustomAttributes(GetType(Reflection.AssemblyFileVersionAttribute), True)(0), Reflection.AssemblyFileVersionAttribute)
            _version = New Version(fileVersionAttr.Version)
        Catch
            Throw
        End Try
    End Sub

#End Region

End Class
