Namespace My

    ''' <summary>
    ''' My.Application is the application that Main runs: the MainApplication instance, so that its
    ''' Startup, Shutdown and UnhandledException handlers run and its OnCreateMainForm makes the main
    ''' form. The rest of My comes from the compiler.
    ''' </summary>
    Partial Friend Module MyProject

        <Global.System.ComponentModel.Design.HelpKeyword("My.Application")>
        Friend ReadOnly Property Application As MainApplication
            <Global.System.Diagnostics.DebuggerHidden()>
            Get
                Return m_AppObjectProvider.GetInstance()
            End Get
        End Property

        Private ReadOnly m_AppObjectProvider As New ThreadSafeObjectProvider(Of MainApplication)

    End Module

End Namespace
