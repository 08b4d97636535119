' Shows a dialog for three user settings: a block count, a build mode and an auto-save flag, held
' in the shared UserSettings singleton. On load the editors' choice lists are filled first and the
' stored values are read in. Reset fills in defaults, and only OK writes the editor values back,
' so Cancel leaves the stored settings unchanged.
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Patterns

Friend Class BlockSizeSettingsForm

    Protected Overrides ReadOnly Property ShowMode As DevExpress.XtraEditors.FormShowMode
        Get
            Return DevExpress.XtraEditors.FormShowMode.AfterInitialization
        End Get
    End Property

    Private Sub BlockSizeSettingsForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The item lists are filled before loadSettings assigns the stored values to the editors.
        initializeControls()
        loadSettings()

        DockManager.AllowCustomization = False
        DockManager.AllowQuickCustomization = False
        MainLayout.AllowCustomization = False
        PageLayout.AllowCustomization = False
    End Sub

    Private Sub cancel(sender As Object, e As EventArgs) Handles CancelButton.Click

        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    Private Sub useDefaults(sender As Object, e As EventArgs) Handles ResetButton.Click
        ' 512 is the last entry of the list built in initializeControls (16 * 32).
        BlockSizeEdit.EditValue = 512
        ModeEdit.EditValue = BuildMode.Standard
        EnableCheck.Checked = True

    End Sub

    Private Sub accept(sender As Object, e As EventArgs) Handles OkButton.Click
        saveSettings()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub updateSize(sender As Object, e As EventArgs) Handles BlockSizeEdit.SelectedIndexChanged
        ' The shown byte count is the selected value times 512, so 32 gives 16384 and 512 gives
        ' 262144.
        Dim sizeBytes As Long = CLng(BlockSizeEdit.EditValue) * 512L
        ByteCountEdit.Text = sizeBytes.ToFormattedString()
    End Sub

    Private Sub initializeControls()

        BlockSizeEdit.Properties.Items.Clear()
        BlockSizeEdit.Properties.Items.Add(1)
        ' The list becomes 1, then 32 to 512 in steps of 32, which is 17 entries in all.
        For i As Integer = 1 To 16
            BlockSizeEdit.Properties.Items.Add(i * 32)
        Next

        ModeEdit.Properties.Items.Clear()
        ModeEdit.Properties.Items.Add(BuildMode.Standard)
        ModeEdit.Properties.Items.Add(BuildMode.Debug)

    End Sub

    Private Sub loadSettings()

        BlockSizeEdit.EditValue = SingletonBase(Of UserSettings).Instance.GetBufferSize()
        ModeEdit.EditValue = SingletonBase(Of UserSettings).Instance.GetMode()
        EnableCheck.Checked = SingletonBase(Of UserSettings).Instance.GetAutoSave()
    End Sub

    Private Sub saveSettings()

        ' Each value is written through its own setter, and only when OK is pressed.
        SingletonBase(Of UserSettings).Instance.SetBufferSize(CInt(BlockSizeEdit.EditValue))
        SingletonBase(Of UserSettings).Instance.SetMode(CType(ModeEdit.EditValue, BuildMode))
        SingletonBase(Of UserSettings).Instance.SetAutoSave(EnableCheck.Checked)

    End Sub

End Class
