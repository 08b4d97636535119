' Shows an about dialog built from a DataRecord. The constructor stores the record and registers
' two Load handlers, which run in the order added: the first fixes the size and centers the form,
' the second locks ControlManager's customization and fills InfoMemo. The text combines
' LocalizedStrings3 format messages with the record's creation date, description, flags, name and
' owner, plus the product name. Since _showHidden is only ever set to False, InitializeInfo picks
' the standard fill.
Partial Friend NotInheritable Class AboutForm2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Supplies every value shown in InfoMemo except the product name; the parameterless
    ''' constructor never passes Nothing here.
    ''' </summary>
    Private ReadOnly _record As DataRecord
    Private ReadOnly _showHidden As Boolean

    Public Sub New(hiddenFeatures As DataRecord)
        Me._showHidden = False
        Me._record = hiddenFeatures
        Me.InitializeComponent()
        ' Handlers are attached after InitializeComponent and in this order, so sizing and
        ' centering happen before the memo text is built.
        AddHandler Me.Load, AddressOf Me.ResetSizeAndCenter
        AddHandler Me.Load, AddressOf Me.InitializeInfo
    End Sub

    ''' <summary>
    ''' The licence record comes from the hidden code (CacheFactory); without it the record is empty.
    ''' </summary>
    Public Sub New()
        ' The two-operand If() calls CreateDefault once and uses a new DataRecord only when that
        ' result is Nothing.
        Me.New(If(CacheFactory.CreateDefault(), New DataRecord()))
    End Sub

    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' Setting DialogResult before Close lets a ShowDialog caller read OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ResetSizeAndCenter(ByVal sender As Object, ByVal e As EventArgs)
        ' Resizing comes first because CenterToScreen places the form using its current size; it
        ' also overrides the designer size on each load.
        Me.Size = New Size(600, 350)
        Me.CenterToScreen()
    End Sub

    Private Sub InitializeInfo(ByVal sender As Object, ByVal e As EventArgs)
        Me.ControlManager.AllowCustomization = False
        Me.ControlManager.AllowQuickCustomization = False
        If Me._showHidden Then
            Me.FillHiddenInfo()
        Else
            Me.FillStandardInfo()
        End If
    End Sub

    ''' <summary>
    ''' Sets the title, then starts with a blank line and prefixes every line with the same
    ''' StringResources2 string; blank lines after the GetMessage4 line and the owner line split the
    ''' text into groups, and the last line has no trailing newline.
    ''' </summary>
    Private Sub FillStandardInfo()
        Me.TitleLabel.Text = LocalizedStrings3.GetMessage10()
        Dim builder As New System.Text.StringBuilder()
        builder.AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage8(), Me._record.GetCreatedAt().ToLongDateString()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendLine(LocalizedStrings3.GetMessage4()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage6(), Application.ProductName).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage2(), Me._record.GetDescription()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage3(), Me._record.GetFlags()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage1(), Me._record.GetName()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage7(), Me._record.GetOwner()).AppendLine().AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).Append(LocalizedStrings3.GetMessage5())
        Me.InfoMemo.Text = builder.ToString()
    End Sub

    ''' <summary>
    ''' Builds the same text as FillStandardInfo, except that the first line uses GetMessage9 and
    ''' TitleLabel is left unchanged.
    ''' </summary>
    Private Sub FillHiddenInfo()
        Dim builder As New System.Text.StringBuilder()
        builder.AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage9(), Me._record.GetCreatedAt().ToLongDateString()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendLine(LocalizedStrings3.GetMessage4()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage6(), Application.ProductName).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage2(), Me._record.GetDescription()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage3(), Me._record.GetFlags()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage1(), Me._record.GetName()).AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).AppendFormat(LocalizedStrings3.GetMessage7(), Me._record.GetOwner()).AppendLine().AppendLine()
        builder.Append(StringResources2.GetString(-1982285721)).Append(LocalizedStrings3.GetMessage5())
        Me.InfoMemo.Text = builder.ToString()
    End Sub

    Private Sub HeaderPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles HeaderPanel.Paint
        Dim startPoint As New Point(0, 0)
        Dim endPoint As New Point(Me.HeaderPanel.Width, Me.HeaderPanel.Height)
        ' The gradient runs diagonally from top-left to bottom-right, dark blue to lighter blue,
        ' and is recomputed from the panel's size on every paint.
        Dim brush As New System.Drawing.Drawing2D.LinearGradientBrush(startPoint, endPoint, Color.FromArgb(255, 0, 0, 64), Color.FromArgb(255, 0, 100, 200))
        e.Graphics.FillRectangle(brush, 0, 0, Me.HeaderPanel.Width, Me.HeaderPanel.Height)
        brush.Dispose()
    End Sub

End Class
