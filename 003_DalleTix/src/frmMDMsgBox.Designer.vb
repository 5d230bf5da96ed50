<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDMsgBox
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDMsgBox))
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ilMDMsgBox = New System.Windows.Forms.ImageList(Me.components)
        Me.lblImage = New System.Windows.Forms.Label()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.ckbCheckBox = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMsg.Location = New System.Drawing.Point(51, 16)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(50, 13)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "Message"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(96, 69)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(69, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(176, 69)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(69, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'ilMDMsgBox
        '
        Me.ilMDMsgBox.ImageStream = CType(resources.GetObject("ilMDMsgBox.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMDMsgBox.TransparentColor = System.Drawing.Color.Magenta
        Me.ilMDMsgBox.Images.SetKeyName(0, "109_AllAnnotations_Error_32x32_72.png")
        Me.ilMDMsgBox.Images.SetKeyName(1, "109_AllAnnotations_Help_32x42_72.png")
        Me.ilMDMsgBox.Images.SetKeyName(2, "109_AllAnnotations_Warning_32x32_72.png")
        Me.ilMDMsgBox.Images.SetKeyName(3, "109_AllAnnotations_Info_32x42_72.png")
        '
        'lblImage
        '
        Me.lblImage.ImageList = Me.ilMDMsgBox
        Me.lblImage.Location = New System.Drawing.Point(13, 16)
        Me.lblImage.Name = "lblImage"
        Me.lblImage.Size = New System.Drawing.Size(32, 32)
        Me.lblImage.TabIndex = 9
        Me.lblImage.Text = "                    "
        '
        'btnYes
        '
        Me.btnYes.Location = New System.Drawing.Point(16, 69)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(69, 23)
        Me.btnYes.TabIndex = 2
        Me.btnYes.Text = "Yes"
        Me.btnYes.UseVisualStyleBackColor = True
        Me.btnYes.Visible = False
        '
        'ckbCheckBox
        '
        Me.ckbCheckBox.AutoSize = True
        Me.ckbCheckBox.Location = New System.Drawing.Point(20, 104)
        Me.ckbCheckBox.Name = "ckbCheckBox"
        Me.ckbCheckBox.Size = New System.Drawing.Size(101, 17)
        Me.ckbCheckBox.TabIndex = 10
        Me.ckbCheckBox.Text = "Ignore message"
        Me.ckbCheckBox.UseVisualStyleBackColor = True
        '
        'frmMDMsgBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(258, 132)
        Me.Controls.Add(Me.ckbCheckBox)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.lblImage)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMDMsgBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MsgBox"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ilMDMsgBox As System.Windows.Forms.ImageList
    Friend WithEvents lblImage As System.Windows.Forms.Label
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents ckbCheckBox As System.Windows.Forms.CheckBox
End Class
