<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoming
    Inherits frmMotionDialog

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboHome = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.lblVelocities = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Home To"
        '
        'cboHome
        '
        Me.cboHome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHome.Location = New System.Drawing.Point(110, 40)
        Me.cboHome.Name = "cboHome"
        Me.cboHome.Size = New System.Drawing.Size(168, 20)
        Me.cboHome.TabIndex = 1
        Me.cboHome.Items.AddRange(New Object() {"Switch (HM)", "Index Mark (HI)"})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Homing Type"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Location = New System.Drawing.Point(110, 68)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(168, 20)
        Me.cboType.TabIndex = 2
        Me.cboType.Items.AddRange(New Object() {"1: Slew -, Creep +", "2: Slew -, Creep -", "3: Slew +, Creep -", "4: Slew +, Creep +"})
        '
        'lblVelocities
        '
        Me.lblVelocities.Location = New System.Drawing.Point(12, 96)
        Me.lblVelocities.Name = "lblVelocities"
        Me.lblVelocities.Size = New System.Drawing.Size(246, 30)
        Me.lblVelocities.TabIndex = 3
        '
        'frmHoming
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(290, 130)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboHome)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.lblVelocities)
        Me.Name = "frmHoming"
        Me.Text = "Homing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboHome As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblVelocities As System.Windows.Forms.Label
End Class
