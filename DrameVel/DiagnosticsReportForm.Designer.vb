<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DiagnosticsReportForm
    Inherits DevExpress.XtraEditors.XtraForm

    'Фикс DockControl'ы-> https://www.devexpress.com/Support/Center/Question/Details/Q466747/Form-10020

    'Форма переопределяет метод Dispose, чтобы очистить список компонентов.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlCodeHeader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblCodeTitle As System.Windows.Forms.Label
    Friend WithEvents svgImg As DevExpress.XtraEditors.SvgImageBox
    Friend WithEvents pnlCodeFooter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCodeFooterCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCodeFooterApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCodeFooterOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents mmVersion As DevExpress.XtraEditors.MemoEdit
    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiagnosticsReportForm))
        Me.pnlCodeHeader = New DevExpress.XtraEditors.PanelControl()
        Me.svgImg = New DevExpress.XtraEditors.SvgImageBox()
        Me.lblCodeTitle = New System.Windows.Forms.Label()
        Me.pnlCodeFooter = New DevExpress.XtraEditors.PanelControl()
        Me.btnCodeFooterCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCodeFooterApply = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCodeFooterOK = New DevExpress.XtraEditors.SimpleButton()
        Me.mmVersion = New DevExpress.XtraEditors.MemoEdit()
        Me.bm = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.pnlCodeHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCodeHeader.SuspendLayout()
        CType(Me.svgImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCodeFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCodeFooter.SuspendLayout()
        CType(Me.mmVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlCodeHeader
        '
        Me.pnlCodeHeader.Appearance.BackColor = System.Drawing.Color.Maroon
        Me.pnlCodeHeader.Appearance.Options.UseBackColor = True
        Me.pnlCodeHeader.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCodeHeader.Controls.Add(Me.svgImg)
        Me.pnlCodeHeader.Controls.Add(Me.lblCodeTitle)
        Me.pnlCodeHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCodeHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlCodeHeader.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlCodeHeader.Name = "pnlCodeHeader"
        Me.pnlCodeHeader.Size = New System.Drawing.Size(916, 60)
        Me.pnlCodeHeader.TabIndex = 0
        '
        'svgImg
        '
        Me.svgImg.BackColor = System.Drawing.Color.Transparent
        Me.svgImg.Location = New System.Drawing.Point(13, 13)
        Me.svgImg.LookAndFeel.UseDefaultLookAndFeel = False
        Me.svgImg.Name = "svgImg"
        Me.svgImg.Size = New System.Drawing.Size(32, 32)
        Me.svgImg.SizeMode = DevExpress.XtraEditors.SvgImageSizeMode.Squeeze
        Me.svgImg.SvgImage = CType(resources.GetObject("svgImg.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.svgImg.TabIndex = 37
        Me.svgImg.Text = "SvgImageBox1"
        '
        'lblCodeTitle
        '
        Me.lblCodeTitle.AutoSize = True
        Me.lblCodeTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblCodeTitle.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodeTitle.ForeColor = System.Drawing.Color.White
        Me.lblCodeTitle.Location = New System.Drawing.Point(52, 20)
        Me.lblCodeTitle.Name = "lblCodeTitle"
        Me.lblCodeTitle.Size = New System.Drawing.Size(302, 18)
        Me.lblCodeTitle.TabIndex = 35
        Me.lblCodeTitle.Text = "Версия продукта, окружение, описание ошибки"
        '
        'pnlCodeFooter
        '
        Me.pnlCodeFooter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCodeFooter.Controls.Add(Me.btnCodeFooterCancel)
        Me.pnlCodeFooter.Controls.Add(Me.btnCodeFooterApply)
        Me.pnlCodeFooter.Controls.Add(Me.btnCodeFooterOK)
        Me.pnlCodeFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCodeFooter.Location = New System.Drawing.Point(0, 488)
        Me.pnlCodeFooter.Name = "pnlCodeFooter"
        Me.pnlCodeFooter.Size = New System.Drawing.Size(916, 50)
        Me.pnlCodeFooter.TabIndex = 1
        '
        'btnCodeFooterCancel
        '
        Me.btnCodeFooterCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCodeFooterCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCodeFooterCancel.Location = New System.Drawing.Point(12, 12)
        Me.btnCodeFooterCancel.Name = "btnCodeFooterCancel"
        Me.btnCodeFooterCancel.Size = New System.Drawing.Size(100, 26)
        Me.btnCodeFooterCancel.TabIndex = 2
        Me.btnCodeFooterCancel.Text = "Скопировать"
        '
        'btnCodeFooterApply
        '
        Me.btnCodeFooterApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCodeFooterApply.Location = New System.Drawing.Point(710, 12)
        Me.btnCodeFooterApply.Name = "btnCodeFooterApply"
        Me.btnCodeFooterApply.Size = New System.Drawing.Size(100, 26)
        Me.btnCodeFooterApply.TabIndex = 1
        Me.btnCodeFooterApply.Text = "Сохранить"
        '
        'btnCodeFooterOK
        '
        Me.btnCodeFooterOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCodeFooterOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCodeFooterOK.Location = New System.Drawing.Point(816, 12)
        Me.btnCodeFooterOK.Name = "btnCodeFooterOK"
        Me.btnCodeFooterOK.Size = New System.Drawing.Size(88, 26)
        Me.btnCodeFooterOK.TabIndex = 0
        Me.btnCodeFooterOK.Text = "Закрыть"
        '
        'mmVersion
        '
        Me.mmVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mmVersion.Location = New System.Drawing.Point(0, 60)
        Me.mmVersion.MenuManager = Me.bm
        Me.mmVersion.Name = "mmVersion"
        Me.mmVersion.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mmVersion.Properties.Appearance.Options.UseFont = True
        Me.mmVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.mmVersion.Properties.ReadOnly = True
        Me.mmVersion.Properties.UseReadOnlyAppearance = False
        Me.mmVersion.Size = New System.Drawing.Size(916, 428)
        Me.mmVersion.TabIndex = 2
        '
        'bm
        '
        Me.bm.DockControls.Add(Me.BarDockControl1)
        Me.bm.DockControls.Add(Me.BarDockControl2)
        Me.bm.DockControls.Add(Me.BarDockControl3)
        Me.bm.DockControls.Add(Me.BarDockControl4)
        Me.bm.Form = Me
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.bm
        Me.BarDockControl1.Size = New System.Drawing.Size(916, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 538)
        Me.BarDockControl2.Manager = Me.bm
        Me.BarDockControl2.Size = New System.Drawing.Size(916, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Me.bm
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 538)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(916, 0)
        Me.BarDockControl4.Manager = Me.bm
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 538)
        '
        'About
        '
        Me.AcceptButton = Me.btnCodeFooterApply
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCodeFooterCancel
        Me.ClientSize = New System.Drawing.Size(916, 538)
        Me.Controls.Add(Me.mmVersion)
        Me.Controls.Add(Me.pnlCodeFooter)
        Me.Controls.Add(Me.pnlCodeHeader)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.IconOptions.SvgImage = CType(resources.GetObject("About.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.Name = "About"
        Me.Text = "Информация о версии продукта"
        CType(Me.pnlCodeHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCodeHeader.ResumeLayout(False)
        Me.pnlCodeHeader.PerformLayout()
        CType(Me.svgImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCodeFooter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCodeFooter.ResumeLayout(False)
        CType(Me.mmVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bm As DevExpress.XtraBars.BarManager
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
End Class
