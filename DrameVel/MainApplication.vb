' Hosts the Windows Forms application model. It sets instance, visual style, settings and shutdown
' behavior, and at startup applies the skin, resets a global flag and runs a resource-driven
' startup action. It flushes the Serilog logger on shutdown. A startup failure is logged and
' cancels the launch; an unhandled exception is logged and shown, and the dialog's answer decides
' whether the app exits.
Imports RENLAVO.Utilities.Patterns
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Microsoft.VisualBasic.ApplicationServices
Imports Serilog

Friend NotInheritable Class MainApplication
    Inherits WindowsFormsApplicationBase

    Public Sub New()
        MyBase.New(AuthenticationMode.Windows)
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        ' The app ends when the main form closes, which raises Shutdown and flushes the log.
        Me.ShutDownStyle = ShutdownMode.AfterMainFormCloses
    End Sub

    <STAThread>
    Friend Shared Sub Main(args As String())
        ' Must run before any window is created, so it is called here before Run starts the
        ' framework.
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(UseCompatibleTextRendering)
        My.Application.Run(args)
    End Sub

    Private Sub MainApplication_Shutdown(sender As Object, e As EventArgs) Handles Me.Shutdown
        Serilog.Log.CloseAndFlush()
    End Sub

    Private Sub MainApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try
            ConfigureApp()
            InitializeGlobalFlag()
            RunStartupAction(e)
        Catch ex As Exception
            Serilog.Log.Fatal(ex, StringResources2.GetString(-1982297871))
            ' Cancel stops the main form from being created before the exception is rethrown.
            e.Cancel = True
            Throw
        End Try
    End Sub

    Private Sub MainApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' Clears any wait cursor left by the failed operation before the dialog appears.
        Cursor.Current = Cursors.Default
        Serilog.Log.Fatal(e.Exception, StringResources2.GetString(-1982298061))
        ' Whether the application closes follows the dialog's return value.
        e.ExitApplication = MessageDisplay.ShowErrorDialog(e.Exception)
    End Sub

    Private Sub RunStartupAction(e As ApplicationServices.StartupEventArgs)
        ' An upper bound of 1 gives two slots: this application object and the startup event
        ' arguments.
        Dim args As Object() = New Object(1) {}
        args(0) = Me
        args(1) = e
        Dim runner As ActionRunner = ResourceLoader.GetInstance()
        Dim stream As System.IO.Stream = ResourceLoader.GetResourceStream()
        runner.aty(stream, "(+h-l-n-WX", args)
    End Sub

    Private Sub ConfigureApp()
        UserLookAndFeel.Default.SetSkinStyle(StringResources2.GetString(-1982298019), SingletonBase(Of UserSettings).Instance.GetProfileName())
        WindowsFormsSettings.EnableFormSkins()
        WindowsFormsSettings.UseAdvancedTextEdit = DefaultBoolean.True
        WindowsFormsSettings.AnimationMode = AnimationMode.DisableAll
        XtraMessageBox.ButtonsAlignment = HorizontalAlignment.Right
    End Sub

    Private Sub InitializeGlobalFlag()
        GlobalFlag.SetFlag(False)
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.MainForm
    End Sub

End Class
