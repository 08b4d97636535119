' Builds and shows a diagnostics report dialog sized to half the primary screen. The caller passes
' the report body through SetReportText before the form is shown. On Shown, header lines are
' written into a StringBuilder: the current time, product name and version, record size and
' revision, and operating system details. The body follows, with one resource string removed. The
' memo shows only that cleaned body, while the apply button saves the header and body together to
' a file the user picks.
Imports System.Drawing.Drawing2D
Imports System.Text
Imports RENLAVO.Utilities
Imports DevExpress.XtraEditors

Friend NotInheritable Class DiagnosticsReportForm

    ''' <summary>
    ''' Never Nothing after construction, so the header lines can read its size and revision without
    ''' a check.
    ''' </summary>
    Private ReadOnly _te As DataRecord
    Private _s As String
    ''' <summary>
    ''' Created only in the Shown handler, and saving reads whatever text was built then.
    ''' </summary>
    Private _sb As StringBuilder

    ''' <summary>
    ''' The licence record comes from the hidden code (CacheFactory); without it the record is empty.
    ''' </summary>
    Public Sub New()
        _te = If(CacheFactory.CreateDefault(), New DataRecord())
        InitializeComponent()
    End Sub

    Public Function GetReportText() As String
        Return _s
    End Function

    Public Sub SetReportText(value As String)
        _s = value
    End Sub

    Protected Overrides ReadOnly Property ShowMode As FormShowMode
        Get
            Return FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub btnCodeFooterOK_Click(sender As Object, e As EventArgs) Handles btnCodeFooterOK.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCodeFooterCancel_Click(sender As Object, e As EventArgs) Handles btnCodeFooterCancel.Click
        ' Callers see Abort rather than Cancel when this button closes the dialog.
        DialogResult = DialogResult.Abort
        Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnCodeFooterApply.Click
        Try
            Using sfd As New SaveFileDialog()
                sfd.Reset()
                sfd.Filter = ResourceStrings8.GetDetailText()
                sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                sfd.FileName = GetReportFileName()
                sfd.OverwritePrompt = True
                If sfd.ShowDialog() = DialogResult.OK Then
                    ' Saves the whole builder, header included, not just the memo text.
                    IO.File.WriteAllText(sfd.FileName, _sb.ToString())
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, ResourceStrings11.GetStringResource52(), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub About_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim rScreen = Screen.PrimaryScreen.Bounds
        ' Halves each screen dimension, so on a 1920 by 1080 screen the form becomes 960 by 540.
        Size = New Size(rScreen.Width / 2, rScreen.Height / 2)
        CenterToScreen()

    End Sub

    Private Sub About_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        bm.AllowCustomization = False
        bm.AllowQuickCustomization = False
        ' A fresh builder each time Shown fires keeps the header lines from piling up.
        _sb = New StringBuilder()
        AboutAppends(_sb)
        CodeAppend(_sb)
        ' The header lines go only into the saved file and are never shown in the memo.
        mmVersion.Text = _s
    End Sub

    Private Sub About_Paint(sender As Object, e As PaintEventArgs) Handles pnlCodeHeader.Paint
        Dim point_left = New Point(0, 0)
        Dim point_right = New Point(pnlCodeHeader.Width, pnlCodeHeader.Height)
        Dim Gradient = New LinearGradientBrush(point_left, point_right, Color.Maroon, Color.FromArgb(255, 255, 0, 0))
        e.Graphics.FillRectangle(Gradient, 0, 0, pnlCodeHeader.Width, pnlCodeHeader.Height)
        Gradient.Dispose()
    End Sub

    Private Sub AboutAppends(sb As StringBuilder)
        sb.AppendFormat(StringResources2.GetString(-1982310403), DateTime.Now.ToString(StringResources2.GetString(-1982305082))).AppendLine()
        sb.AppendFormat(StringResources2.GetString(-1982310637), Application.ProductName, Application.ProductVersion).AppendLine()
        sb.AppendFormat(StringResources2.GetString(-1982310593), _te.GetSize(), _te.GetRevision()).AppendLine()
        sb.AppendFormat(StringResources2.GetString(-1982310576), My.Computer.Info.OSFullName.Trim(), EnvironmentHelper.GetArchitectureInfo(),
                        My.Computer.Info.OSVersion.ToString()).AppendLine().AppendLine()
    End Sub

    Private Sub CodeAppend(sb As StringBuilder)
        ' Needs SetReportText to have run first; the cleaned text replaces the field, so
        ' GetReportText then returns it.
        _s = _s.Replace(StringResources2.GetString(-1982310535), String.Empty)
        sb.AppendLine(_s)
    End Sub

    Private Function GetReportFileName() As String
        ' Embeds the current time, so each save suggests a new name.
        Return String.Format(ResourceStrings3.GetString2(), DateTime.Now.ToString(StringResources2.GetString(-1982310541)))
    End Function

End Class
