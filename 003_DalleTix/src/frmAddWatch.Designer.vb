<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddWatch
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAddWatch = New System.Windows.Forms.Button()
        Me.rbtnVar = New System.Windows.Forms.RadioButton()
        Me.rbtnUserVar = New System.Windows.Forms.RadioButton()
        Me.rbtnInput = New System.Windows.Forms.RadioButton()
        Me.cboVariable = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(116, 159)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 23)
        Me.btnCancel.TabIndex = 118
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAddWatch
        '
        Me.btnAddWatch.Location = New System.Drawing.Point(12, 159)
        Me.btnAddWatch.Name = "btnAddWatch"
        Me.btnAddWatch.Size = New System.Drawing.Size(71, 23)
        Me.btnAddWatch.TabIndex = 117
        Me.btnAddWatch.Text = "Add"
        Me.btnAddWatch.UseVisualStyleBackColor = True
        '
        'rbtnVar
        '
        Me.rbtnVar.AutoSize = True
        Me.rbtnVar.Location = New System.Drawing.Point(18, 65)
        Me.rbtnVar.Name = "rbtnVar"
        Me.rbtnVar.Size = New System.Drawing.Size(88, 17)
        Me.rbtnVar.TabIndex = 121
        Me.rbtnVar.Text = "Variable/Flag"
        Me.rbtnVar.UseVisualStyleBackColor = True
        '
        'rbtnUserVar
        '
        Me.rbtnUserVar.AutoSize = True
        Me.rbtnUserVar.Location = New System.Drawing.Point(18, 42)
        Me.rbtnUserVar.Name = "rbtnUserVar"
        Me.rbtnUserVar.Size = New System.Drawing.Size(88, 17)
        Me.rbtnUserVar.TabIndex = 120
        Me.rbtnUserVar.Text = "User Variable"
        Me.rbtnUserVar.UseVisualStyleBackColor = True
        '
        'rbtnInput
        '
        Me.rbtnInput.AutoSize = True
        Me.rbtnInput.Location = New System.Drawing.Point(18, 19)
        Me.rbtnInput.Name = "rbtnInput"
        Me.rbtnInput.Size = New System.Drawing.Size(49, 17)
        Me.rbtnInput.TabIndex = 119
        Me.rbtnInput.Text = "Input"
        Me.rbtnInput.UseVisualStyleBackColor = True
        '
        'cboVariable
        '
        Me.cboVariable.Location = New System.Drawing.Point(116, 120)
        Me.cboVariable.Name = "cboVariable"
        Me.cboVariable.Size = New System.Drawing.Size(55, 21)
        Me.cboVariable.TabIndex = 122
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtnInput)
        Me.GroupBox1.Controls.Add(Me.rbtnVar)
        Me.GroupBox1.Controls.Add(Me.rbtnUserVar)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(175, 93)
        Me.GroupBox1.TabIndex = 123
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Source:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "Choose Variable:"
        '
        'frmAddWatch
        '
        Me.AcceptButton = Me.btnAddWatch
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(201, 194)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboVariable)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAddWatch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmAddWatch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Watch"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAddWatch As System.Windows.Forms.Button
    Friend WithEvents rbtnVar As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnUserVar As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnInput As System.Windows.Forms.RadioButton
    Friend WithEvents cboVariable As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
