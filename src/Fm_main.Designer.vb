<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Ts1 = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lb_wning = New System.Windows.Forms.Label()
        Me.Timer_web = New System.Windows.Forms.Timer(Me.components)
        Me.TimerUp = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'Ts1
        '
        Me.Ts1.Location = New System.Drawing.Point(0, 0)
        Me.Ts1.Name = "Ts1"
        Me.Ts1.Size = New System.Drawing.Size(800, 25)
        Me.Ts1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 500)
        Me.Panel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(200, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(400, 500)
        Me.Panel2.TabIndex = 2
        '
        'Panel10
        '
        Me.Panel10.Location = New System.Drawing.Point(600, 28)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(200, 500)
        Me.Panel10.TabIndex = 3
        '
        'lb_wning
        '
        Me.lb_wning.AutoSize = True
        Me.lb_wning.Location = New System.Drawing.Point(4, 535)
        Me.lb_wning.Name = "lb_wning"
        Me.lb_wning.Size = New System.Drawing.Size(0, 12)
        Me.lb_wning.TabIndex = 4
        '
        'Fm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 555)
        Me.Controls.Add(Me.lb_wning)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Ts1)
        Me.Name = "Fm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Ts1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents lb_wning As System.Windows.Forms.Label
    Friend WithEvents Timer_web As System.Windows.Forms.Timer
    Friend WithEvents TimerUp As System.Windows.Forms.Timer
End Class
