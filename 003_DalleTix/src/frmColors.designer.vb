<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColors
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
        Me.cdlgColor = New System.Windows.Forms.ColorDialog()
        Me.txtSample = New System.Windows.Forms.TextBox()
        Me.btnAccept = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ckbFGnd = New System.Windows.Forms.RadioButton()
        Me.ckbBgnd = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'txtSample
        '
        Me.txtSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSample.Location = New System.Drawing.Point(44, 76)
        Me.txtSample.Name = "txtSample"
        Me.txtSample.ReadOnly = True
        Me.txtSample.Size = New System.Drawing.Size(75, 22)
        Me.txtSample.TabIndex = 0
        Me.txtSample.TabStop = False
        Me.txtSample.Text = "Sample"
        Me.txtSample.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(104, 114)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(61, 21)
        Me.btnAccept.TabIndex = 0
        Me.btnAccept.Text = "Accept"
        Me.btnAccept.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(24, 114)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(61, 21)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ckbFGnd
        '
        Me.ckbFGnd.AutoSize = True
        Me.ckbFGnd.Location = New System.Drawing.Point(44, 22)
        Me.ckbFGnd.Name = "ckbFGnd"
        Me.ckbFGnd.Size = New System.Drawing.Size(84, 17)
        Me.ckbFGnd.TabIndex = 5
        Me.ckbFGnd.TabStop = True
        Me.ckbFGnd.Text = "Fore Ground"
        Me.ckbFGnd.UseVisualStyleBackColor = True
        '
        'ckbBgnd
        '
        Me.ckbBgnd.AutoSize = True
        Me.ckbBgnd.Location = New System.Drawing.Point(44, 45)
        Me.ckbBgnd.Name = "ckbBgnd"
        Me.ckbBgnd.Size = New System.Drawing.Size(88, 17)
        Me.ckbBgnd.TabIndex = 6
        Me.ckbBgnd.TabStop = True
        Me.ckbBgnd.Text = "Back Ground"
        Me.ckbBgnd.UseVisualStyleBackColor = True
        '
        'frmColors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(177, 154)
        Me.ControlBox = False
        Me.Controls.Add(Me.ckbBgnd)
        Me.Controls.Add(Me.ckbFGnd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtSample)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmColors"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Choose Colors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cdlgColor As System.Windows.Forms.ColorDialog
    Friend WithEvents txtSample As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ckbFGnd As System.Windows.Forms.RadioButton
    Friend WithEvents ckbBgnd As System.Windows.Forms.RadioButton
End Class
