<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSlewAt
    Inherits frmMotionDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtVelocity = New System.Windows.Forms.TextBox
        Me.lblHint = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Velocity (steps/sec)"
        '
        'txtVelocity
        '
        Me.txtVelocity.Location = New System.Drawing.Point(170, 40)
        Me.txtVelocity.Name = "txtVelocity"
        Me.txtVelocity.Size = New System.Drawing.Size(108, 20)
        Me.txtVelocity.TabIndex = 1
        Me.txtVelocity.Tag = "VM"
        Me.txtVelocity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHint
        '
        Me.lblHint.Location = New System.Drawing.Point(12, 68)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Size = New System.Drawing.Size(246, 20)
        Me.lblHint.TabIndex = 2
        Me.lblHint.Text = "A negative velocity slews minus"
        '
        'frmSlewAt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(290, 96)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtVelocity)
        Me.Controls.Add(Me.lblHint)
        Me.Name = "frmSlewAt"
        Me.Text = "Slew at Velocity"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVelocity As System.Windows.Forms.TextBox
    Friend WithEvents lblHint As System.Windows.Forms.Label
End Class
