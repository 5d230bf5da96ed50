<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.lblIPAddy = New System.Windows.Forms.Label()
        Me.cboIPAddy = New System.Windows.Forms.ComboBox()
        Me.lblConnectBox = New System.Windows.Forms.Label()
        Me.txtConnectBox = New System.Windows.Forms.TextBox()
        Me.cmdTFTP = New System.Windows.Forms.Button()
        Me.cmdUpgrade = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblIPAddy
        '
        Me.lblIPAddy.AutoSize = True
        Me.lblIPAddy.Location = New System.Drawing.Point(12, 15)
        Me.lblIPAddy.Name = "lblIPAddy"
        Me.lblIPAddy.Text = "Device IP address:"
        '
        'cboIPAddy
        '
        Me.cboIPAddy.Location = New System.Drawing.Point(130, 12)
        Me.cboIPAddy.Name = "cboIPAddy"
        Me.cboIPAddy.Size = New System.Drawing.Size(150, 21)
        Me.cboIPAddy.TabIndex = 0
        Me.cboIPAddy.Text = strDeviceIP
        '
        'lblConnectBox
        '
        Me.lblConnectBox.AutoSize = True
        Me.lblConnectBox.Location = New System.Drawing.Point(12, 42)
        Me.lblConnectBox.Name = "lblConnectBox"
        Me.lblConnectBox.Text = "Connection:"
        '
        'txtConnectBox
        '
        Me.txtConnectBox.Location = New System.Drawing.Point(130, 39)
        Me.txtConnectBox.Name = "txtConnectBox"
        Me.txtConnectBox.Size = New System.Drawing.Size(150, 20)
        Me.txtConnectBox.TabIndex = 1
        Me.txtConnectBox.Text = "IP address : Port"
        '
        'cmdTFTP
        '
        Me.cmdTFTP.Location = New System.Drawing.Point(12, 72)
        Me.cmdTFTP.Name = "cmdTFTP"
        Me.cmdTFTP.Size = New System.Drawing.Size(130, 27)
        Me.cmdTFTP.TabIndex = 2
        Me.cmdTFTP.Text = "TFTP Server"
        '
        'cmdUpgrade
        '
        Me.cmdUpgrade.Location = New System.Drawing.Point(150, 72)
        Me.cmdUpgrade.Name = "cmdUpgrade"
        Me.cmdUpgrade.Size = New System.Drawing.Size(130, 27)
        Me.cmdUpgrade.TabIndex = 3
        Me.cmdUpgrade.Text = "Firmware Upgrade"
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(294, 111)
        Me.Controls.Add(Me.lblIPAddy)
        Me.Controls.Add(Me.cboIPAddy)
        Me.Controls.Add(Me.lblConnectBox)
        Me.Controls.Add(Me.txtConnectBox)
        Me.Controls.Add(Me.cmdTFTP)
        Me.Controls.Add(Me.cmdUpgrade)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "Ethernet Interface"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblIPAddy As System.Windows.Forms.Label
    Friend WithEvents cboIPAddy As System.Windows.Forms.ComboBox
    Friend WithEvents lblConnectBox As System.Windows.Forms.Label
    Friend WithEvents txtConnectBox As System.Windows.Forms.TextBox
    Friend WithEvents cmdTFTP As System.Windows.Forms.Button
    Friend WithEvents cmdUpgrade As System.Windows.Forms.Button
End Class
