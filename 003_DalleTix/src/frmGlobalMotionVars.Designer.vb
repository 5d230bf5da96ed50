<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalMotionVars
    Inherits frmMotionDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboMS = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtA = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtD = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtVI = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtVM = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtRC = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtHC = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Microstep Resolution (MS)"
        '
        'cboMS
        '
        Me.cboMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMS.Location = New System.Drawing.Point(170, 40)
        Me.cboMS.Name = "cboMS"
        Me.cboMS.Size = New System.Drawing.Size(108, 20)
        Me.cboMS.TabIndex = 1
        Me.cboMS.Tag = "MS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Acceleration (A)"
        '
        'txtA
        '
        Me.txtA.Location = New System.Drawing.Point(170, 68)
        Me.txtA.Name = "txtA"
        Me.txtA.Size = New System.Drawing.Size(108, 20)
        Me.txtA.TabIndex = 2
        Me.txtA.Tag = "A"
        Me.txtA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Deceleration (D)"
        '
        'txtD
        '
        Me.txtD.Location = New System.Drawing.Point(170, 96)
        Me.txtD.Name = "txtD"
        Me.txtD.Size = New System.Drawing.Size(108, 20)
        Me.txtD.TabIndex = 3
        Me.txtD.Tag = "D"
        Me.txtD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Initial Velocity (VI)"
        '
        'txtVI
        '
        Me.txtVI.Location = New System.Drawing.Point(170, 124)
        Me.txtVI.Name = "txtVI"
        Me.txtVI.Size = New System.Drawing.Size(108, 20)
        Me.txtVI.TabIndex = 4
        Me.txtVI.Tag = "VI"
        Me.txtVI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Maximum Velocity (VM)"
        '
        'txtVM
        '
        Me.txtVM.Location = New System.Drawing.Point(170, 152)
        Me.txtVM.Name = "txtVM"
        Me.txtVM.Size = New System.Drawing.Size(108, 20)
        Me.txtVM.TabIndex = 5
        Me.txtVM.Tag = "VM"
        Me.txtVM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 183)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Run Current % (RC)"
        '
        'txtRC
        '
        Me.txtRC.Location = New System.Drawing.Point(170, 180)
        Me.txtRC.Name = "txtRC"
        Me.txtRC.Size = New System.Drawing.Size(108, 20)
        Me.txtRC.TabIndex = 6
        Me.txtRC.Tag = "RC"
        Me.txtRC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 211)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Hold Current % (HC)"
        '
        'txtHC
        '
        Me.txtHC.Location = New System.Drawing.Point(170, 208)
        Me.txtHC.Name = "txtHC"
        Me.txtHC.Size = New System.Drawing.Size(108, 20)
        Me.txtHC.TabIndex = 7
        Me.txtHC.Tag = "HC"
        Me.txtHC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmGlobalMotionVars
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(290, 236)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtA)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtD)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtVM)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRC)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtHC)
        Me.ckbSetChangesOnly.Checked = True
        Me.Name = "frmGlobalMotionVars"
        Me.Text = "Motion Variables"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMS As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtVI As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtVM As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRC As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtHC As System.Windows.Forms.TextBox
End Class
