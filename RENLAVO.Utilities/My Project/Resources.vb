Namespace My.Resources
    ''' <summary>
    ''' The messages of My Project/Resources.resx.
    ''' </summary>
    <HideModuleName>
    Friend Module Resources

        Private ReadOnly ResourceManager As New Global.System.Resources.ResourceManager("RENLAVO.Utilities.Resources", GetType(Resources).Assembly)

        Friend ReadOnly Property InvalidKeyLength As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidKeyLength))
            End Get
        End Property

        Friend ReadOnly Property InvalidIVLength As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidIVLength))
            End Get
        End Property

        Friend ReadOnly Property InvalidEncryptionData As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidEncryptionData))
            End Get
        End Property

        Friend ReadOnly Property InvalidDecryptionData As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidDecryptionData))
            End Get
        End Property

        Friend ReadOnly Property InvalidInputStream As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidInputStream))
            End Get
        End Property

        Friend ReadOnly Property InvalidOutputStream As String
            Get
                Return ResourceManager.GetString(NameOf(InvalidOutputStream))
            End Get
        End Property

    End Module
End Namespace
