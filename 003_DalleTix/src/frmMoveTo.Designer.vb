<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoveTo
    Inherits frmMotionDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbtnAbsolute = New System.Windows.Forms.RadioButton
        Me.rbtnRelative = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPosition = New System.Windows.Forms.TextBox
        Me.ckbReport = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'rbtnAbsolute
        '
        Me.rbtnAbsolute.Location = New System.Drawing.Point(12, 40)
        Me.rbtnAbsolute.Name = "rbtnAbsolute"
        Me.rbtnAbsolute.Size = New System.Drawing.Size(120, 20)
        Me.rbtnAbsolute.TabIndex = 1
        Me.rbtnAbsolute.Checked = True
        Me.rbtnAbsolute.Text = "Absolute (MA)"
        '
        'rbtnRelative
        '
        Me.rbtnRelative.Location = New System.Drawing.Point(140, 40)
        Me.rbtnRelative.Name = "rbtnRelative"
        Me.rbtnRelative.Size = New System.Drawing.Size(118, 20)
        Me.rbtnRelative.TabIndex = 2
        Me.rbtnRelative.Text = "Relative (MR)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Position / Distance"
        '
        'txtPosition
        '
        Me.txtPosition.Location = New System.Drawing.Point(170, 68)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(108, 20)
        Me.txtPosition.TabIndex = 3
        Me.txtPosition.Tag = "P"
        Me.txtPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbReport
        '
        Me.ckbReport.Location = New System.Drawing.Point(12, 96)
        Me.ckbReport.Name = "ckbReport"
        Me.ckbReport.Size = New System.Drawing.Size(246, 20)
        Me.ckbReport.TabIndex = 4
        Me.ckbReport.Text = "Report Device Name when done"
        '
        'frmMoveTo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(290, 124)
        Me.Controls.Add(Me.rbtnAbsolute)
        Me.Controls.Add(Me.rbtnRelative)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPosition)
        Me.Controls.Add(Me.ckbReport)
        Me.Name = "frmMoveTo"
        Me.Text = "Move to Position"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtnAbsolute As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnRelative As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPosition As System.Windows.Forms.TextBox
    Friend WithEvents ckbReport As System.Windows.Forms.CheckBox
End Class
