<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend NotInheritable Class AboutForm2
    Inherits DevExpress.XtraEditors.XtraForm

    '''<summary>
    '''Erforderliche Designervariable.
    '''</summary>
    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Die Dispose-Methode überschreiben, um die Komponentenliste zu bereinigen.
    '''</summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not Me.components Is Nothing Then
            Me.components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<summary>
    '''Erforderliche Methode für die Designerunterstützung.
    '''Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutForm2))
        Me.HeaderPanel = New DevExpress.XtraEditors.PanelControl
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.LogoImage = New DevExpress.XtraEditors.SvgImageBox
        Me.FooterPanel = New DevExpress.XtraEditors.PanelControl
        Me.OkButton = New DevExpress.XtraEditors.SimpleButton
        Me.InfoMemo = New DevExpress.XtraEditors.MemoEdit
        Me.ControlManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.DockTopControl = New DevExpress.XtraBars.BarDockControl
        Me.DockBottomControl = New DevExpress.XtraBars.BarDockControl
        Me.DockLeftControl = New DevExpress.XtraBars.BarDockControl
        Me.DockRightControl = New DevExpress.XtraBars.BarDockControl
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FooterPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FooterPanel.SuspendLayout()
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ControlManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.HeaderPanel.Appearance.Options.UseBackColor = True
        Me.HeaderPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HeaderPanel.Controls.Add(Me.TitleLabel)
        Me.HeaderPanel.Controls.Add(Me.LogoImage)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.LookAndFeel.UseDefaultLookAndFeel = False
        Me.HeaderPanel.Name = "npDependencies"
        Me.HeaderPanel.Size = New System.Drawing.Size(650, 60)
        Me.HeaderPanel.TabIndex = 0
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.BackColor = System.Drawing.Color.Transparent
        Me.TitleLabel.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.Color.White
        Me.TitleLabel.Location = New System.Drawing.Point(52, 20)
        Me.TitleLabel.Name = "lbVersion"
        Me.TitleLabel.Size = New System.Drawing.Size(396, 18)
        Me.TitleLabel.TabIndex = 39
        Me.TitleLabel.Text = "Label1"
        '
        'LogoImage
        '
        Me.LogoImage.BackColor = System.Drawing.Color.Transparent
        Me.LogoImage.Location = New System.Drawing.Point(13, 14)
        Me.LogoImage.Name = "svgLogo"
        Me.LogoImage.Size = New System.Drawing.Size(32, 32)
        Me.LogoImage.SizeMode = DevExpress.XtraEditors.SvgImageSizeMode.Squeeze
        Me.LogoImage.SvgImage = CType(resources.GetObject("svgLogo.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.LogoImage.TabIndex = 38
        Me.LogoImage.Text = "SvgImageBox1"
        '
        'FooterPanel
        '
        Me.FooterPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.FooterPanel.Controls.Add(Me.OkButton)
        Me.FooterPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FooterPanel.Location = New System.Drawing.Point(0, 285)
        Me.FooterPanel.Name = "panelControl1"
        Me.FooterPanel.Size = New System.Drawing.Size(650, 50)
        Me.FooterPanel.TabIndex = 1
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(550, 12)
        Me.OkButton.Name = "btnOk"
        Me.OkButton.Size = New System.Drawing.Size(88, 26)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "&OK"
        '
        'InfoMemo
        '
        Me.InfoMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InfoMemo.Location = New System.Drawing.Point(0, 60)
        Me.InfoMemo.Margin = New System.Windows.Forms.Padding(10)
        Me.InfoMemo.MenuManager = Me.ControlManager
        Me.InfoMemo.Name = "meMoreInfo"
        Me.InfoMemo.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoMemo.Properties.Appearance.Options.UseFont = True
        Me.InfoMemo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.InfoMemo.Properties.ReadOnly = True
        Me.InfoMemo.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.InfoMemo.Properties.UseReadOnlyAppearance = False
        Me.InfoMemo.Size = New System.Drawing.Size(650, 225)
        Me.InfoMemo.TabIndex = 2
        '
        'ControlManager
        '
        Me.ControlManager.DockControls.Add(Me.DockTopControl)
        Me.ControlManager.DockControls.Add(Me.DockBottomControl)
        Me.ControlManager.DockControls.Add(Me.DockLeftControl)
        Me.ControlManager.DockControls.Add(Me.DockRightControl)
        Me.ControlManager.Form = Me
        '
        'DockTopControl
        '
        Me.DockTopControl.CausesValidation = False
        Me.DockTopControl.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockTopControl.Location = New System.Drawing.Point(0, 0)
        Me.DockTopControl.Manager = Me.ControlManager
        Me.DockTopControl.Size = New System.Drawing.Size(650, 0)
        '
        'DockBottomControl
        '
        Me.DockBottomControl.CausesValidation = False
        Me.DockBottomControl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockBottomControl.Location = New System.Drawing.Point(0, 335)
        Me.DockBottomControl.Manager = Me.ControlManager
        Me.DockBottomControl.Size = New System.Drawing.Size(650, 0)
        '
        'DockLeftControl
        '
        Me.DockLeftControl.CausesValidation = False
        Me.DockLeftControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockLeftControl.Location = New System.Drawing.Point(0, 0)
        Me.DockLeftControl.Manager = Me.ControlManager
        Me.DockLeftControl.Size = New System.Drawing.Size(0, 335)
        '
        'DockRightControl
        '
        Me.DockRightControl.CausesValidation = False
        Me.DockRightControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockRightControl.Location = New System.Drawing.Point(650, 0)
        Me.DockRightControl.Manager = Me.ControlManager
        Me.DockRightControl.Size = New System.Drawing.Size(0, 335)
        '
        'AboutForm2
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 335)
        Me.Controls.Add(Me.InfoMemo)
        Me.Controls.Add(Me.FooterPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.DockLeftControl)
        Me.Controls.Add(Me.DockRightControl)
        Me.Controls.Add(Me.DockBottomControl)
        Me.Controls.Add(Me.DockTopControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.SvgImage = CType(resources.GetObject("AboutForm2.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm2"
        Me.Text = "Info"
        CType(Me.HeaderPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.LogoImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FooterPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FooterPanel.ResumeLayout(False)
        CType(Me.InfoMemo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ControlManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents FooterPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents InfoMemo As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LogoImage As DevExpress.XtraEditors.SvgImageBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ControlManager As DevExpress.XtraBars.BarManager
    Friend WithEvents DockTopControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DockBottomControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DockLeftControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DockRightControl As DevExpress.XtraBars.BarDockControl

End Class
