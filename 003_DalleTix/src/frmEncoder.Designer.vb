<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEncoder
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPgmComment = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtLabel = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSet = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtComment = New System.Windows.Forms.TextBox
        Me.ckbEncEnable = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.rbtnYes = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.rbtnNo = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.nudEncDeadBand = New System.Windows.Forms.NumericUpDown
        Me.ckbPM = New System.Windows.Forms.CheckBox
        Me.nudStallFactor = New System.Windows.Forms.NumericUpDown
        Me.ckbSetChangesOnly = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtEncLines = New System.Windows.Forms.TextBox
        CType(Me.nudEncDeadBand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStallFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(60, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "Comment"
        '
        'txtPgmComment
        '
        Me.txtPgmComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtPgmComment.Location = New System.Drawing.Point(59, 25)
        Me.txtPgmComment.Name = "txtPgmComment"
        Me.txtPgmComment.Size = New System.Drawing.Size(124, 20)
        Me.txtPgmComment.TabIndex = 103
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Label"
        '
        'txtLabel
        '
        Me.txtLabel.Location = New System.Drawing.Point(6, 25)
        Me.txtLabel.Name = "txtLabel"
        Me.txtLabel.Size = New System.Drawing.Size(38, 20)
        Me.txtLabel.TabIndex = 102
        Me.txtLabel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(114, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(10, 330)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(71, 23)
        Me.btnSet.TabIndex = 7
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 258)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "Comment"
        '
        'txtComment
        '
        Me.txtComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtComment.Location = New System.Drawing.Point(6, 274)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(179, 20)
        Me.txtComment.TabIndex = 5
        '
        'ckbEncEnable
        '
        Me.ckbEncEnable.AutoSize = True
        Me.ckbEncEnable.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbEncEnable.Location = New System.Drawing.Point(6, 61)
        Me.ckbEncEnable.Name = "ckbEncEnable"
        Me.ckbEncEnable.Size = New System.Drawing.Size(102, 17)
        Me.ckbEncEnable.TabIndex = 0
        Me.ckbEncEnable.Text = "Encoder Enable"
        Me.ckbEncEnable.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 111
        Me.Label1.Text = "Stall Factor:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 113
        Me.Label3.Text = "Stall Mode:"
        '
        'rbtnYes
        '
        Me.rbtnYes.AutoSize = True
        Me.rbtnYes.Checked = True
        Me.rbtnYes.Location = New System.Drawing.Point(83, 199)
        Me.rbtnYes.Name = "rbtnYes"
        Me.rbtnYes.Size = New System.Drawing.Size(43, 17)
        Me.rbtnYes.TabIndex = 3
        Me.rbtnYes.TabStop = True
        Me.rbtnYes.Text = "Yes"
        Me.rbtnYes.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(94, 183)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 115
        Me.Label4.Text = "Stop on Stall"
        '
        'rbtnNo
        '
        Me.rbtnNo.AutoSize = True
        Me.rbtnNo.Location = New System.Drawing.Point(132, 199)
        Me.rbtnNo.Name = "rbtnNo"
        Me.rbtnNo.Size = New System.Drawing.Size(39, 17)
        Me.rbtnNo.TabIndex = 116
        Me.rbtnNo.Text = "No"
        Me.rbtnNo.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(7, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Encoder Deadband:"
        '
        'nudEncDeadBand
        '
        Me.nudEncDeadBand.Location = New System.Drawing.Point(116, 90)
        Me.nudEncDeadBand.Maximum = New Decimal(New Integer() {65000, 0, 0, 0})
        Me.nudEncDeadBand.Name = "nudEncDeadBand"
        Me.nudEncDeadBand.Size = New System.Drawing.Size(62, 20)
        Me.nudEncDeadBand.TabIndex = 1
        Me.nudEncDeadBand.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbPM
        '
        Me.ckbPM.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbPM.Location = New System.Drawing.Point(5, 219)
        Me.ckbPM.Name = "ckbPM"
        Me.ckbPM.Size = New System.Drawing.Size(131, 30)
        Me.ckbPM.TabIndex = 4
        Me.ckbPM.Text = "Position Maintenance Enable:"
        Me.ckbPM.UseVisualStyleBackColor = True
        '
        'nudStallFactor
        '
        Me.nudStallFactor.Location = New System.Drawing.Point(74, 153)
        Me.nudStallFactor.Maximum = New Decimal(New Integer() {65000, 0, 0, 0})
        Me.nudStallFactor.Name = "nudStallFactor"
        Me.nudStallFactor.Size = New System.Drawing.Size(62, 20)
        Me.nudStallFactor.TabIndex = 2
        Me.nudStallFactor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbSetChangesOnly
        '
        Me.ckbSetChangesOnly.AutoSize = True
        Me.ckbSetChangesOnly.Checked = True
        Me.ckbSetChangesOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbSetChangesOnly.Location = New System.Drawing.Point(10, 307)
        Me.ckbSetChangesOnly.Name = "ckbSetChangesOnly"
        Me.ckbSetChangesOnly.Size = New System.Drawing.Size(111, 17)
        Me.ckbSetChangesOnly.TabIndex = 6
        Me.ckbSetChangesOnly.Text = "Set Changes Only"
        Me.ckbSetChangesOnly.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "Encoder Lines:"
        '
        'txtEncLines
        '
        Me.txtEncLines.Location = New System.Drawing.Point(96, 122)
        Me.txtEncLines.Name = "txtEncLines"
        Me.txtEncLines.Size = New System.Drawing.Size(80, 20)
        Me.txtEncLines.TabIndex = 119
        Me.txtEncLines.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmEncoder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(197, 367)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtEncLines)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ckbSetChangesOnly)
        Me.Controls.Add(Me.nudStallFactor)
        Me.Controls.Add(Me.ckbPM)
        Me.Controls.Add(Me.nudEncDeadBand)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.rbtnNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.rbtnYes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ckbEncEnable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPgmComment)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEncoder"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Encoder Settings"
        CType(Me.nudEncDeadBand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStallFactor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPgmComment As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtLabel As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents ckbEncEnable As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbtnYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rbtnNo As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudEncDeadBand As System.Windows.Forms.NumericUpDown
    Friend WithEvents ckbPM As System.Windows.Forms.CheckBox
    Friend WithEvents nudStallFactor As System.Windows.Forms.NumericUpDown
    Friend WithEvents ckbSetChangesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEncLines As System.Windows.Forms.TextBox
End Class
