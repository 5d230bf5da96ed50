<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetShaftFlat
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCurrentTerminal = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rtbFindFlat = New System.Windows.Forms.RichTextBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.txtFindFlat = New System.Windows.Forms.TextBox()
        Me.ssShaftFlat = New System.Windows.Forms.StatusStrip()
        Me.tsslMessages = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslTx = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslRx = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslPortSettings = New System.Windows.Forms.ToolStripStatusLabel()
        Me.spShaftFlat = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ssShaftFlat.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Using Terminal:"
        '
        'cboCurrentTerminal
        '
        Me.cboCurrentTerminal.FormattingEnabled = True
        Me.cboCurrentTerminal.Location = New System.Drawing.Point(27, 28)
        Me.cboCurrentTerminal.Name = "cboCurrentTerminal"
        Me.cboCurrentTerminal.Size = New System.Drawing.Size(160, 21)
        Me.cboCurrentTerminal.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Procedure:"
        '
        'rtbFindFlat
        '
        Me.rtbFindFlat.Location = New System.Drawing.Point(27, 76)
        Me.rtbFindFlat.Name = "rtbFindFlat"
        Me.rtbFindFlat.Size = New System.Drawing.Size(227, 160)
        Me.rtbFindFlat.TabIndex = 3
        Me.rtbFindFlat.Text = ""
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(109, 252)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(62, 23)
        Me.btnNext.TabIndex = 4
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(207, 252)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(62, 23)
        Me.btnDone.TabIndex = 5
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'txtFindFlat
        '
        Me.txtFindFlat.Location = New System.Drawing.Point(28, 251)
        Me.txtFindFlat.Name = "txtFindFlat"
        Me.txtFindFlat.Size = New System.Drawing.Size(52, 20)
        Me.txtFindFlat.TabIndex = 6
        '
        'ssShaftFlat
        '
        Me.ssShaftFlat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslMessages, Me.tsslTx, Me.tsslRx, Me.tsslPortSettings})
        Me.ssShaftFlat.Location = New System.Drawing.Point(0, 286)
        Me.ssShaftFlat.Name = "ssShaftFlat"
        Me.ssShaftFlat.ShowItemToolTips = True
        Me.ssShaftFlat.Size = New System.Drawing.Size(281, 22)
        Me.ssShaftFlat.SizingGrip = False
        Me.ssShaftFlat.TabIndex = 140
        Me.ssShaftFlat.Text = "StatusStrip1"
        '
        'tsslMessages
        '
        Me.tsslMessages.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslMessages.Name = "tsslMessages"
        Me.tsslMessages.Size = New System.Drawing.Size(163, 17)
        Me.tsslMessages.Spring = True
        '
        'tsslTx
        '
        Me.tsslTx.AutoSize = False
        Me.tsslTx.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslTx.ForeColor = System.Drawing.Color.Red
        Me.tsslTx.Name = "tsslTx"
        Me.tsslTx.Size = New System.Drawing.Size(10, 17)
        Me.tsslTx.ToolTipText = "Transmit Indicator"
        '
        'tsslRx
        '
        Me.tsslRx.AutoSize = False
        Me.tsslRx.Font = New System.Drawing.Font("Lucida Console", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsslRx.ForeColor = System.Drawing.Color.Blue
        Me.tsslRx.Name = "tsslRx"
        Me.tsslRx.Size = New System.Drawing.Size(10, 17)
        Me.tsslRx.ToolTipText = "Receive Indicator"
        '
        'tsslPortSettings
        '
        Me.tsslPortSettings.AutoSize = False
        Me.tsslPortSettings.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslPortSettings.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.tsslPortSettings.DoubleClickEnabled = True
        Me.tsslPortSettings.Name = "tsslPortSettings"
        Me.tsslPortSettings.Size = New System.Drawing.Size(83, 17)
        Me.tsslPortSettings.Text = "192.168.33.17"
        Me.tsslPortSettings.ToolTipText = "Port Number and Baudrate " & Global.Microsoft.VisualBasic.ChrW(13)
        '
        'spShaftFlat
        '
        '
        'Timer4
        '
        '
        'Timer5
        '
        '
        'Timer3
        '
        '
        'frmSetShaftFlat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 308)
        Me.Controls.Add(Me.ssShaftFlat)
        Me.Controls.Add(Me.txtFindFlat)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.rtbFindFlat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboCurrentTerminal)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmSetShaftFlat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Shaft-Flat Position"
        Me.ssShaftFlat.ResumeLayout(False)
        Me.ssShaftFlat.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCurrentTerminal As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rtbFindFlat As System.Windows.Forms.RichTextBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents txtFindFlat As System.Windows.Forms.TextBox
    Friend WithEvents ssShaftFlat As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslMessages As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslTx As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslRx As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsslPortSettings As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents spShaftFlat As System.IO.Ports.SerialPort
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
End Class
