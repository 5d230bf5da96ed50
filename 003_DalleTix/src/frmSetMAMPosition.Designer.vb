<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetMAMPosition
    Inherits frmMotionDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtC1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtC2 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Motor Counts (C1)"
        '
        'txtC1
        '
        Me.txtC1.Location = New System.Drawing.Point(170, 40)
        Me.txtC1.Name = "txtC1"
        Me.txtC1.Size = New System.Drawing.Size(108, 20)
        Me.txtC1.TabIndex = 1
        Me.txtC1.Tag = "C1"
        Me.txtC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Encoder Counts (C2)"
        '
        'txtC2
        '
        Me.txtC2.Location = New System.Drawing.Point(170, 68)
        Me.txtC2.Name = "txtC2"
        Me.txtC2.Size = New System.Drawing.Size(108, 20)
        Me.txtC2.TabIndex = 2
        Me.txtC2.Tag = "C2"
        Me.txtC2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmSetMAMPosition
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(290, 96)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtC1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtC2)
        Me.ckbSetChangesOnly.Checked = True
        Me.Name = "frmSetMAMPosition"
        Me.Text = "Set Counters"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtC1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtC2 As System.Windows.Forms.TextBox
End Class
