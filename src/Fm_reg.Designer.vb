<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_reg
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.T_regcodes = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'T_regcodes
        '
        Me.T_regcodes.Location = New System.Drawing.Point(12, 12)
        Me.T_regcodes.Name = "T_regcodes"
        Me.T_regcodes.Size = New System.Drawing.Size(260, 21)
        Me.T_regcodes.TabIndex = 0
        '
        'Fm_reg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 45)
        Me.Controls.Add(Me.T_regcodes)
        Me.Name = "Fm_reg"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents T_regcodes As System.Windows.Forms.TextBox
End Class
