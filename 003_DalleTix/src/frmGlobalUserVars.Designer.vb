<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalUserVars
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.ckbSetChangesOnly = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.cN = New System.Windows.Forms.ColumnHeader()
        Me.cV = New System.Windows.Forms.ColumnHeader()
        Me.cC = New System.Windows.Forms.ColumnHeader()
        Me.lvGlobalUV = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(62, 209)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Value"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(149, 209)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Comment"
        '
        'txtComment
        '
        Me.txtComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtComment.Location = New System.Drawing.Point(152, 225)
        Me.txtComment.Name = "txtComment"
        Me.txtComment.Size = New System.Drawing.Size(137, 20)
        Me.txtComment.TabIndex = 3
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(65, 225)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(76, 20)
        Me.txtValue.TabIndex = 2
        Me.txtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnNew
        '
        Me.btnNew.Location = New System.Drawing.Point(114, 268)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(71, 23)
        Me.btnNew.TabIndex = 4
        Me.btnNew.Text = "Add"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(10, 225)
        Me.txtName.MaxLength = 3
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(44, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbSetChangesOnly
        '
        Me.ckbSetChangesOnly.Checked = True
        Me.ckbSetChangesOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckbSetChangesOnly.Location = New System.Drawing.Point(13, 260)
        Me.ckbSetChangesOnly.Name = "ckbSetChangesOnly"
        Me.ckbSetChangesOnly.Size = New System.Drawing.Size(88, 31)
        Me.ckbSetChangesOnly.TabIndex = 7
        Me.ckbSetChangesOnly.Text = "Set Changes Only"
        Me.ckbSetChangesOnly.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ckbSetChangesOnly.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(218, 301)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Done"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(114, 301)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(71, 23)
        Me.btnSet.TabIndex = 5
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'cN
        '
        Me.cN.Text = "Name"
        '
        'cV
        '
        Me.cV.Text = "Value"
        '
        'cC
        '
        Me.cC.Text = "Comment"
        Me.cC.Width = 154
        '
        'lvGlobalUV
        '
        Me.lvGlobalUV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cN, Me.cV, Me.cC})
        Me.lvGlobalUV.FullRowSelect = True
        Me.lvGlobalUV.GridLines = True
        Me.lvGlobalUV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvGlobalUV.LabelWrap = False
        Me.lvGlobalUV.Location = New System.Drawing.Point(10, 10)
        Me.lvGlobalUV.Name = "lvGlobalUV"
        Me.lvGlobalUV.Size = New System.Drawing.Size(279, 181)
        Me.lvGlobalUV.TabIndex = 6
        Me.lvGlobalUV.UseCompatibleStateImageBehavior = False
        Me.lvGlobalUV.View = System.Windows.Forms.View.Details
        '
        'frmGlobalUserVars
        '
        Me.AcceptButton = Me.btnNew
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(301, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.ckbSetChangesOnly)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lvGlobalUV)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.txtComment)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmGlobalUserVars"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Global User Variables"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents ckbSetChangesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents cN As System.Windows.Forms.ColumnHeader
    Friend WithEvents cV As System.Windows.Forms.ColumnHeader
    Friend WithEvents cC As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvGlobalUV As System.Windows.Forms.ListView
End Class
