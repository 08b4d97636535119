<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SeparatorLabel
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font(StringResources2.GetString(-1982308144), 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.Location = New System.Drawing.Point(0, 0)
        Me.CaptionLabel.Name = StringResources2.GetString(-1982285410)
        Me.CaptionLabel.Size = New System.Drawing.Size(128, 21)
        Me.CaptionLabel.TabIndex = 1
        Me.CaptionLabel.Text = StringResources2.GetString(-1982285433)
        '
        'SeparatorLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CaptionLabel)
        Me.Name = StringResources2.GetString(-1982285396)
        Me.Size = New System.Drawing.Size(550, 35)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
End Class
