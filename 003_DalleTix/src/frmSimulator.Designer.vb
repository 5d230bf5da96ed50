Partial Class frmSimulator
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        resources = New System.ComponentModel.ComponentResourceManager(GetType(frmSimulator))
        Me.gbProgramControl = New System.Windows.Forms.GroupBox()
        Me.lblClrGrph = New System.Windows.Forms.Label()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.lblVelocity = New System.Windows.Forms.Label()
        Me.pnlPgmDisplay = New System.Windows.Forms.Panel()
        Me.pnlIO = New System.Windows.Forms.Panel()
        Me.ckbI6 = New System.Windows.Forms.CheckBox()
        Me.lblAnalog = New System.Windows.Forms.Label()
        Me.nudAnalogIn = New System.Windows.Forms.NumericUpDown()
        Me.ckbI1 = New System.Windows.Forms.CheckBox()
        Me.ckbI2 = New System.Windows.Forms.CheckBox()
        Me.ckbI3 = New System.Windows.Forms.CheckBox()
        Me.ckbI4 = New System.Windows.Forms.CheckBox()
        Me.ckbO2 = New System.Windows.Forms.CheckBox()
        Me.ckbO1 = New System.Windows.Forms.CheckBox()
        Me.ckbO3 = New System.Windows.Forms.CheckBox()
        Me.ckbClrGrph = New System.Windows.Forms.CheckBox()
        Me.txtVelocity = New System.Windows.Forms.TextBox()
        Me.mnuVelocity = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmnuVelCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuVelPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmnuVelSetZero = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtPosition = New System.Windows.Forms.TextBox()
        Me.mnuPosition = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmnuPosCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuPosPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmnuPosSetZero = New System.Windows.Forms.ToolStripMenuItem()
        Me.cboGraphType = New System.Windows.Forms.ComboBox()
        Me.gbxPrintConsole = New System.Windows.Forms.GroupBox()
        Me.txtPrintConsole = New System.Windows.Forms.TextBox()
        Me.mnuPrtConsole = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pccopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pcselall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.pcclear = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbxWatchList = New System.Windows.Forms.GroupBox()
        Me.lvWatchList = New System.Windows.Forms.ListView()
        Me.cN = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cV = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.mnuWatchList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.addwatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.delwatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlGraph = New System.Windows.Forms.Panel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.pnlASMD_IO = New System.Windows.Forms.Panel()
        Me.ckbIO12 = New System.Windows.Forms.CheckBox()
        Me.ckbIO6 = New System.Windows.Forms.CheckBox()
        Me.lblIO5 = New System.Windows.Forms.Label()
        Me.nudIO5 = New System.Windows.Forms.NumericUpDown()
        Me.ckbIO1 = New System.Windows.Forms.CheckBox()
        Me.ckbIO2 = New System.Windows.Forms.CheckBox()
        Me.ckbIO3 = New System.Windows.Forms.CheckBox()
        Me.ckbIO4 = New System.Windows.Forms.CheckBox()
        Me.ckbIO10 = New System.Windows.Forms.CheckBox()
        Me.ckbIO9 = New System.Windows.Forms.CheckBox()
        Me.ckbIO11 = New System.Windows.Forms.CheckBox()
        Me.tsProgramControl = New System.Windows.Forms.ToolStrip()
        Me.tscboSelectProgram = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnSimulator = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnMotor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnRun = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnPause = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnStepInto = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnBP = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnAddWatch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnErrorLog = New System.Windows.Forms.ToolStripButton()
        Me.tsbtnStackViewer = New System.Windows.Forms.ToolStripButton()
        Me.tsSep = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbtnRates = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmnu1mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu2mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu5mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu10mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu20mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu50mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu100mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu200mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu500mSec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu1Sec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu2Sec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu5Sec = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnu10Sec = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.RunPgmTmr = New System.Windows.Forms.Timer(Me.components)
        Me.MotionTmr = New System.Windows.Forms.Timer(Me.components)
        Me.MSecTmr = New System.Windows.Forms.Timer(Me.components)
        Me.Trip_Tmr = New System.Windows.Forms.Timer(Me.components)
        Me.txtErrorMsg = New System.Windows.Forms.TextBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.alphadwn = New System.Windows.Forms.ToolStripMenuItem()
        Me.alphaup = New System.Windows.Forms.ToolStripMenuItem()
        Me.asentered = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbProgramControl.SuspendLayout()
        Me.pnlPgmDisplay.SuspendLayout()
        Me.pnlIO.SuspendLayout()
        CType(Me.nudAnalogIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuVelocity.SuspendLayout()
        Me.mnuPosition.SuspendLayout()
        Me.gbxPrintConsole.SuspendLayout()
        Me.mnuPrtConsole.SuspendLayout()
        Me.gbxWatchList.SuspendLayout()
        Me.mnuWatchList.SuspendLayout()
        Me.pnlGraph.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlASMD_IO.SuspendLayout()
        CType(Me.nudIO5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsProgramControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbProgramControl
        '
        Me.gbProgramControl.Controls.Add(Me.lblClrGrph)
        Me.gbProgramControl.Controls.Add(Me.lblPosition)
        Me.gbProgramControl.Controls.Add(Me.lblVelocity)
        Me.gbProgramControl.Controls.Add(Me.pnlPgmDisplay)
        Me.gbProgramControl.Location = New System.Drawing.Point(5, 29)
        Me.gbProgramControl.Name = "gbProgramControl"
        Me.gbProgramControl.Size = New System.Drawing.Size(386, 472)
        Me.gbProgramControl.TabIndex = 28
        Me.gbProgramControl.TabStop = False
        Me.gbProgramControl.Text = "Program Results"
        '
        'lblClrGrph
        '
        Me.lblClrGrph.AutoSize = True
        Me.lblClrGrph.Location = New System.Drawing.Point(187, 8)
        Me.lblClrGrph.Name = "lblClrGrph"
        Me.lblClrGrph.Size = New System.Drawing.Size(42, 13)
        Me.lblClrGrph.TabIndex = 33
        Me.lblClrGrph.Text = "Clr Gph"
        Me.lblClrGrph.Visible = False
        '
        'lblPosition
        '
        Me.lblPosition.AutoSize = True
        Me.lblPosition.Location = New System.Drawing.Point(310, 8)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(44, 13)
        Me.lblPosition.TabIndex = 32
        Me.lblPosition.Text = "Position"
        Me.lblPosition.Visible = False
        '
        'lblVelocity
        '
        Me.lblVelocity.AutoSize = True
        Me.lblVelocity.Location = New System.Drawing.Point(241, 8)
        Me.lblVelocity.Name = "lblVelocity"
        Me.lblVelocity.Size = New System.Drawing.Size(44, 13)
        Me.lblVelocity.TabIndex = 31
        Me.lblVelocity.Text = "Velocity"
        Me.lblVelocity.Visible = False
        '
        'pnlPgmDisplay
        '
        Me.pnlPgmDisplay.Controls.Add(Me.pnlIO)
        Me.pnlPgmDisplay.Controls.Add(Me.ckbClrGrph)
        Me.pnlPgmDisplay.Controls.Add(Me.txtVelocity)
        Me.pnlPgmDisplay.Controls.Add(Me.txtPosition)
        Me.pnlPgmDisplay.Controls.Add(Me.cboGraphType)
        Me.pnlPgmDisplay.Controls.Add(Me.gbxPrintConsole)
        Me.pnlPgmDisplay.Controls.Add(Me.gbxWatchList)
        Me.pnlPgmDisplay.Controls.Add(Me.Label7)
        Me.pnlPgmDisplay.Controls.Add(Me.pnlGraph)
        Me.pnlPgmDisplay.Controls.Add(Me.pnlASMD_IO)
        Me.pnlPgmDisplay.Location = New System.Drawing.Point(3, 19)
        Me.pnlPgmDisplay.Name = "pnlPgmDisplay"
        Me.pnlPgmDisplay.Size = New System.Drawing.Size(377, 447)
        Me.pnlPgmDisplay.TabIndex = 30
        Me.pnlPgmDisplay.Visible = False
        '
        'pnlIO
        '
        Me.pnlIO.Controls.Add(Me.ckbI6)
        Me.pnlIO.Controls.Add(Me.lblAnalog)
        Me.pnlIO.Controls.Add(Me.nudAnalogIn)
        Me.pnlIO.Controls.Add(Me.ckbI1)
        Me.pnlIO.Controls.Add(Me.ckbI2)
        Me.pnlIO.Controls.Add(Me.ckbI3)
        Me.pnlIO.Controls.Add(Me.ckbI4)
        Me.pnlIO.Controls.Add(Me.ckbO2)
        Me.pnlIO.Controls.Add(Me.ckbO1)
        Me.pnlIO.Controls.Add(Me.ckbO3)
        Me.pnlIO.Location = New System.Drawing.Point(3, 169)
        Me.pnlIO.Name = "pnlIO"
        Me.pnlIO.Size = New System.Drawing.Size(371, 80)
        Me.pnlIO.TabIndex = 33
        '
        'ckbI6
        '
        Me.ckbI6.AutoSize = True
        Me.ckbI6.Location = New System.Drawing.Point(286, 56)
        Me.ckbI6.Name = "ckbI6"
        Me.ckbI6.Size = New System.Drawing.Size(77, 18)
        Me.ckbI6.TabIndex = 78
        Me.ckbI6.Text = "Enc. Index"
        Me.ckbI6.UseCompatibleTextRendering = True
        Me.ckbI6.UseVisualStyleBackColor = True
        '
        'lblAnalog
        '
        Me.lblAnalog.AutoSize = True
        Me.lblAnalog.Location = New System.Drawing.Point(302, 33)
        Me.lblAnalog.Name = "lblAnalog"
        Me.lblAnalog.Size = New System.Drawing.Size(40, 13)
        Me.lblAnalog.TabIndex = 77
        Me.lblAnalog.Text = "Analog"
        '
        'nudAnalogIn
        '
        Me.nudAnalogIn.DecimalPlaces = 3
        Me.nudAnalogIn.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudAnalogIn.Location = New System.Drawing.Point(294, 10)
        Me.nudAnalogIn.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudAnalogIn.Name = "nudAnalogIn"
        Me.nudAnalogIn.Size = New System.Drawing.Size(62, 20)
        Me.nudAnalogIn.TabIndex = 76
        Me.nudAnalogIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbI1
        '
        Me.ckbI1.AutoSize = True
        Me.ckbI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbI1.Location = New System.Drawing.Point(8, 60)
        Me.ckbI1.Name = "ckbI1"
        Me.ckbI1.Size = New System.Drawing.Size(35, 17)
        Me.ckbI1.TabIndex = 72
        Me.ckbI1.Text = "I1"
        Me.ckbI1.UseVisualStyleBackColor = True
        '
        'ckbI2
        '
        Me.ckbI2.AutoSize = True
        Me.ckbI2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbI2.Location = New System.Drawing.Point(8, 42)
        Me.ckbI2.Name = "ckbI2"
        Me.ckbI2.Size = New System.Drawing.Size(35, 17)
        Me.ckbI2.TabIndex = 73
        Me.ckbI2.Text = "I2"
        Me.ckbI2.UseVisualStyleBackColor = True
        '
        'ckbI3
        '
        Me.ckbI3.AutoSize = True
        Me.ckbI3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbI3.Location = New System.Drawing.Point(8, 24)
        Me.ckbI3.Name = "ckbI3"
        Me.ckbI3.Size = New System.Drawing.Size(35, 17)
        Me.ckbI3.TabIndex = 74
        Me.ckbI3.Text = "I3"
        Me.ckbI3.UseVisualStyleBackColor = True
        '
        'ckbI4
        '
        Me.ckbI4.AutoSize = True
        Me.ckbI4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbI4.Location = New System.Drawing.Point(8, 6)
        Me.ckbI4.Name = "ckbI4"
        Me.ckbI4.Size = New System.Drawing.Size(35, 17)
        Me.ckbI4.TabIndex = 75
        Me.ckbI4.Text = "I4"
        Me.ckbI4.UseVisualStyleBackColor = True
        '
        'ckbO2
        '
        Me.ckbO2.AutoCheck = False
        Me.ckbO2.AutoSize = True
        Me.ckbO2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbO2.Location = New System.Drawing.Point(146, 42)
        Me.ckbO2.Name = "ckbO2"
        Me.ckbO2.Size = New System.Drawing.Size(40, 17)
        Me.ckbO2.TabIndex = 70
        Me.ckbO2.Tag = ""
        Me.ckbO2.Text = "O2"
        Me.ckbO2.UseVisualStyleBackColor = True
        '
        'ckbO1
        '
        Me.ckbO1.AutoCheck = False
        Me.ckbO1.AutoSize = True
        Me.ckbO1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbO1.Location = New System.Drawing.Point(146, 60)
        Me.ckbO1.Name = "ckbO1"
        Me.ckbO1.Size = New System.Drawing.Size(40, 17)
        Me.ckbO1.TabIndex = 69
        Me.ckbO1.Text = "O1"
        Me.ckbO1.UseVisualStyleBackColor = True
        '
        'ckbO3
        '
        Me.ckbO3.AutoCheck = False
        Me.ckbO3.AutoSize = True
        Me.ckbO3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbO3.Location = New System.Drawing.Point(146, 24)
        Me.ckbO3.Name = "ckbO3"
        Me.ckbO3.Size = New System.Drawing.Size(40, 17)
        Me.ckbO3.TabIndex = 71
        Me.ckbO3.Text = "O3"
        Me.ckbO3.UseVisualStyleBackColor = True
        '
        'ckbClrGrph
        '
        Me.ckbClrGrph.AutoSize = True
        Me.ckbClrGrph.Location = New System.Drawing.Point(198, 7)
        Me.ckbClrGrph.Name = "ckbClrGrph"
        Me.ckbClrGrph.Size = New System.Drawing.Size(15, 14)
        Me.ckbClrGrph.TabIndex = 39
        Me.ckbClrGrph.UseVisualStyleBackColor = True
        Me.ckbClrGrph.Visible = False
        '
        'txtVelocity
        '
        Me.txtVelocity.ContextMenuStrip = Me.mnuVelocity
        Me.txtVelocity.Location = New System.Drawing.Point(232, 4)
        Me.txtVelocity.Name = "txtVelocity"
        Me.txtVelocity.Size = New System.Drawing.Size(54, 20)
        Me.txtVelocity.TabIndex = 38
        Me.txtVelocity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mnuVelocity
        '
        Me.mnuVelocity.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuVelCopy, Me.tsmnuVelPaste, Me.ToolStripSeparator19, Me.tsmnuVelSetZero})
        Me.mnuVelocity.Name = "mnuPosition"
        Me.mnuVelocity.Size = New System.Drawing.Size(131, 76)
        '
        'tsmnuVelCopy
        '
        Me.tsmnuVelCopy.Name = "tsmnuVelCopy"
        Me.tsmnuVelCopy.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuVelCopy.Text = "Copy"
        '
        'tsmnuVelPaste
        '
        Me.tsmnuVelPaste.Name = "tsmnuVelPaste"
        Me.tsmnuVelPaste.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuVelPaste.Text = "Paste"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(127, 6)
        '
        'tsmnuVelSetZero
        '
        Me.tsmnuVelSetZero.Name = "tsmnuVelSetZero"
        Me.tsmnuVelSetZero.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuVelSetZero.Text = "Set to Zero"
        '
        'txtPosition
        '
        Me.txtPosition.ContextMenuStrip = Me.mnuPosition
        Me.txtPosition.Location = New System.Drawing.Point(292, 4)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(75, 20)
        Me.txtPosition.TabIndex = 37
        Me.txtPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'mnuPosition
        '
        Me.mnuPosition.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuPosCopy, Me.tsmnuPosPaste, Me.ToolStripSeparator18, Me.tsmnuPosSetZero})
        Me.mnuPosition.Name = "mnuPosition"
        Me.mnuPosition.Size = New System.Drawing.Size(131, 76)
        '
        'tsmnuPosCopy
        '
        Me.tsmnuPosCopy.Name = "tsmnuPosCopy"
        Me.tsmnuPosCopy.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuPosCopy.Text = "Copy"
        '
        'tsmnuPosPaste
        '
        Me.tsmnuPosPaste.Name = "tsmnuPosPaste"
        Me.tsmnuPosPaste.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuPosPaste.Text = "Paste"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(127, 6)
        '
        'tsmnuPosSetZero
        '
        Me.tsmnuPosSetZero.Name = "tsmnuPosSetZero"
        Me.tsmnuPosSetZero.Size = New System.Drawing.Size(130, 22)
        Me.tsmnuPosSetZero.Text = "Set to Zero"
        '
        'cboGraphType
        '
        Me.cboGraphType.FormattingEnabled = True
        Me.cboGraphType.Items.AddRange(New Object() {"select graph type...", "Velocity vs Position", "Velocity vs Time", "Position vs Time"})
        Me.cboGraphType.Location = New System.Drawing.Point(61, 3)
        Me.cboGraphType.Name = "cboGraphType"
        Me.cboGraphType.Size = New System.Drawing.Size(117, 21)
        Me.cboGraphType.TabIndex = 34
        Me.cboGraphType.Text = "Velocity vs Position"
        '
        'gbxPrintConsole
        '
        Me.gbxPrintConsole.Controls.Add(Me.txtPrintConsole)
        Me.gbxPrintConsole.Location = New System.Drawing.Point(2, 255)
        Me.gbxPrintConsole.Name = "gbxPrintConsole"
        Me.gbxPrintConsole.Size = New System.Drawing.Size(232, 189)
        Me.gbxPrintConsole.TabIndex = 32
        Me.gbxPrintConsole.TabStop = False
        Me.gbxPrintConsole.Text = "Console:"
        '
        'txtPrintConsole
        '
        Me.txtPrintConsole.ContextMenuStrip = Me.mnuPrtConsole
        Me.txtPrintConsole.Location = New System.Drawing.Point(6, 16)
        Me.txtPrintConsole.Multiline = True
        Me.txtPrintConsole.Name = "txtPrintConsole"
        Me.txtPrintConsole.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPrintConsole.ShortcutsEnabled = False
        Me.txtPrintConsole.Size = New System.Drawing.Size(220, 168)
        Me.txtPrintConsole.TabIndex = 0
        Me.txtPrintConsole.TabStop = False
        Me.txtPrintConsole.WordWrap = False
        '
        'mnuPrtConsole
        '
        Me.mnuPrtConsole.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pccopy, Me.pcselall, Me.ToolStripSeparator9, Me.pcclear})
        Me.mnuPrtConsole.Name = "mnuPrtConsole"
        Me.mnuPrtConsole.Size = New System.Drawing.Size(121, 76)
        '
        'pccopy
        '
        Me.pccopy.Name = "pccopy"
        Me.pccopy.Size = New System.Drawing.Size(120, 22)
        Me.pccopy.Text = "Copy"
        '
        'pcselall
        '
        Me.pcselall.Name = "pcselall"
        Me.pcselall.Size = New System.Drawing.Size(120, 22)
        Me.pcselall.Text = "Select All"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(117, 6)
        '
        'pcclear
        '
        Me.pcclear.Name = "pcclear"
        Me.pcclear.Size = New System.Drawing.Size(120, 22)
        Me.pcclear.Text = "Clear"
        '
        'gbxWatchList
        '
        Me.gbxWatchList.Controls.Add(Me.lvWatchList)
        Me.gbxWatchList.Location = New System.Drawing.Point(240, 255)
        Me.gbxWatchList.Name = "gbxWatchList"
        Me.gbxWatchList.Size = New System.Drawing.Size(130, 190)
        Me.gbxWatchList.TabIndex = 31
        Me.gbxWatchList.TabStop = False
        Me.gbxWatchList.Text = "Watch List:"
        '
        'lvWatchList
        '
        Me.lvWatchList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.cN, Me.cV})
        Me.lvWatchList.ContextMenuStrip = Me.mnuWatchList
        Me.lvWatchList.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvWatchList.FullRowSelect = True
        Me.lvWatchList.GridLines = True
        Me.lvWatchList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvWatchList.LabelEdit = True
        Me.lvWatchList.LabelWrap = False
        Me.lvWatchList.Location = New System.Drawing.Point(5, 16)
        Me.lvWatchList.MultiSelect = False
        Me.lvWatchList.Name = "lvWatchList"
        Me.lvWatchList.Size = New System.Drawing.Size(119, 168)
        Me.lvWatchList.TabIndex = 7
        Me.lvWatchList.UseCompatibleStateImageBehavior = False
        Me.lvWatchList.View = System.Windows.Forms.View.Details
        '
        'cN
        '
        Me.cN.Text = "Name"
        Me.cN.Width = 44
        '
        'cV
        '
        Me.cV.Text = "Value"
        Me.cV.Width = 67
        '
        'mnuWatchList
        '
        Me.mnuWatchList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.addwatch, Me.delwatch, Me.ToolStripSeparator1, Me.alphadwn, Me.alphaup, Me.asentered})
        Me.mnuWatchList.Name = "mnuWatchList"
        Me.mnuWatchList.Size = New System.Drawing.Size(155, 142)
        '
        'addwatch
        '
        Me.addwatch.Name = "addwatch"
        Me.addwatch.Size = New System.Drawing.Size(154, 22)
        Me.addwatch.Text = "Add Watch"
        '
        'delwatch
        '
        Me.delwatch.Name = "delwatch"
        Me.delwatch.Size = New System.Drawing.Size(154, 22)
        Me.delwatch.Text = "Delete Watch"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 21)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Plot Type:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlGraph
        '
        Me.pnlGraph.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGraph.Controls.Add(Me.Chart1)
        Me.pnlGraph.Location = New System.Drawing.Point(7, 30)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(363, 135)
        Me.pnlGraph.TabIndex = 29
        '
        'Chart1
        '
        ChartArea1.AxisX.IsLabelAutoFit = False
        ChartArea1.AxisX.LabelAutoFitMaxFontSize = 6
        ChartArea1.AxisX.LabelAutoFitMinFontSize = 5
        ChartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        ChartArea1.AxisX.LineColor = System.Drawing.Color.DimGray
        ChartArea1.AxisX.MaximumAutoSize = 6!
        ChartArea1.AxisY.LabelAutoFitMaxFontSize = 6
        ChartArea1.AxisY.LabelAutoFitMinFontSize = 5
        ChartArea1.AxisY.LineColor = System.Drawing.Color.DimGray
        ChartArea1.CursorX.LineColor = System.Drawing.Color.Black
        ChartArea1.CursorY.LineColor = System.Drawing.Color.Black
        ChartArea1.IsSameFontSizeForAllAxes = True
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Enabled = False
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(1, 1)
        Me.Chart1.Margin = New System.Windows.Forms.Padding(1)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series1.Color = System.Drawing.Color.Red
        Series1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.MarkerSize = 2
        Series1.Name = "Series1"
        Series1.SmartLabelStyle.Enabled = False
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series2.Color = System.Drawing.Color.Blue
        Series2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Series2.IsVisibleInLegend = False
        Series2.Legend = "Legend1"
        Series2.MarkerSize = 2
        Series2.Name = "Series2"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Size = New System.Drawing.Size(357, 129)
        Me.Chart1.TabIndex = 0
        '
        'pnlASMD_IO
        '
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO12)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO6)
        Me.pnlASMD_IO.Controls.Add(Me.lblIO5)
        Me.pnlASMD_IO.Controls.Add(Me.nudIO5)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO1)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO2)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO3)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO4)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO10)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO9)
        Me.pnlASMD_IO.Controls.Add(Me.ckbIO11)
        Me.pnlASMD_IO.Location = New System.Drawing.Point(3, 169)
        Me.pnlASMD_IO.Name = "pnlASMD_IO"
        Me.pnlASMD_IO.Size = New System.Drawing.Size(371, 80)
        Me.pnlASMD_IO.TabIndex = 36
        '
        'ckbIO12
        '
        Me.ckbIO12.AutoSize = True
        Me.ckbIO12.Location = New System.Drawing.Point(152, 6)
        Me.ckbIO12.Name = "ckbIO12"
        Me.ckbIO12.Size = New System.Drawing.Size(49, 17)
        Me.ckbIO12.TabIndex = 79
        Me.ckbIO12.Text = "IO12"
        Me.ckbIO12.UseVisualStyleBackColor = True
        '
        'ckbIO6
        '
        Me.ckbIO6.AutoSize = True
        Me.ckbIO6.Location = New System.Drawing.Point(294, 56)
        Me.ckbIO6.Name = "ckbIO6"
        Me.ckbIO6.Size = New System.Drawing.Size(74, 17)
        Me.ckbIO6.TabIndex = 78
        Me.ckbIO6.Text = "Enc.Index"
        Me.ckbIO6.UseVisualStyleBackColor = True
        '
        'lblIO5
        '
        Me.lblIO5.AutoSize = True
        Me.lblIO5.Location = New System.Drawing.Point(301, 34)
        Me.lblIO5.Name = "lblIO5"
        Me.lblIO5.Size = New System.Drawing.Size(40, 13)
        Me.lblIO5.TabIndex = 77
        Me.lblIO5.Text = "Analog"
        '
        'nudIO5
        '
        Me.nudIO5.DecimalPlaces = 3
        Me.nudIO5.Increment = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.nudIO5.Location = New System.Drawing.Point(294, 11)
        Me.nudIO5.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudIO5.Name = "nudIO5"
        Me.nudIO5.Size = New System.Drawing.Size(62, 20)
        Me.nudIO5.TabIndex = 76
        Me.nudIO5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckbIO1
        '
        Me.ckbIO1.AutoSize = True
        Me.ckbIO1.Location = New System.Drawing.Point(9, 60)
        Me.ckbIO1.Name = "ckbIO1"
        Me.ckbIO1.Size = New System.Drawing.Size(43, 17)
        Me.ckbIO1.TabIndex = 72
        Me.ckbIO1.Text = "IO1"
        Me.ckbIO1.UseVisualStyleBackColor = True
        '
        'ckbIO2
        '
        Me.ckbIO2.AutoSize = True
        Me.ckbIO2.Location = New System.Drawing.Point(9, 42)
        Me.ckbIO2.Name = "ckbIO2"
        Me.ckbIO2.Size = New System.Drawing.Size(43, 17)
        Me.ckbIO2.TabIndex = 73
        Me.ckbIO2.Text = "IO2"
        Me.ckbIO2.UseVisualStyleBackColor = True
        '
        'ckbIO3
        '
        Me.ckbIO3.AutoSize = True
        Me.ckbIO3.Location = New System.Drawing.Point(9, 24)
        Me.ckbIO3.Name = "ckbIO3"
        Me.ckbIO3.Size = New System.Drawing.Size(43, 17)
        Me.ckbIO3.TabIndex = 74
        Me.ckbIO3.Text = "IO3"
        Me.ckbIO3.UseVisualStyleBackColor = True
        '
        'ckbIO4
        '
        Me.ckbIO4.AutoSize = True
        Me.ckbIO4.Location = New System.Drawing.Point(9, 6)
        Me.ckbIO4.Name = "ckbIO4"
        Me.ckbIO4.Size = New System.Drawing.Size(43, 17)
        Me.ckbIO4.TabIndex = 75
        Me.ckbIO4.Text = "IO4"
        Me.ckbIO4.UseVisualStyleBackColor = True
        '
        'ckbIO10
        '
        Me.ckbIO10.AutoSize = True
        Me.ckbIO10.Location = New System.Drawing.Point(152, 42)
        Me.ckbIO10.Name = "ckbIO10"
        Me.ckbIO10.Size = New System.Drawing.Size(49, 17)
        Me.ckbIO10.TabIndex = 70
        Me.ckbIO10.Text = "IO10"
        Me.ckbIO10.UseVisualStyleBackColor = True
        '
        'ckbIO9
        '
        Me.ckbIO9.AutoSize = True
        Me.ckbIO9.Location = New System.Drawing.Point(152, 60)
        Me.ckbIO9.Name = "ckbIO9"
        Me.ckbIO9.Size = New System.Drawing.Size(43, 17)
        Me.ckbIO9.TabIndex = 69
        Me.ckbIO9.Text = "IO9"
        Me.ckbIO9.UseVisualStyleBackColor = True
        '
        'ckbIO11
        '
        Me.ckbIO11.AutoSize = True
        Me.ckbIO11.Location = New System.Drawing.Point(152, 24)
        Me.ckbIO11.Name = "ckbIO11"
        Me.ckbIO11.Size = New System.Drawing.Size(49, 17)
        Me.ckbIO11.TabIndex = 71
        Me.ckbIO11.Text = "IO11"
        Me.ckbIO11.UseVisualStyleBackColor = True
        '
        'tsProgramControl
        '
        Me.tsProgramControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscboSelectProgram, Me.ToolStripSeparator10, Me.tsbtnSimulator, Me.tsbtnMotor, Me.ToolStripSeparator11, Me.tsbtnRun, Me.tsbtnPause, Me.tsbtnStop, Me.ToolStripSeparator17, Me.tsbtnStepInto, Me.ToolStripSeparator15, Me.tsbtnBP, Me.tsbtnAddWatch, Me.ToolStripSeparator12, Me.tsbtnErrorLog, Me.tsbtnStackViewer, Me.tsSep, Me.tsbtnRates})
        Me.tsProgramControl.Location = New System.Drawing.Point(0, 0)
        Me.tsProgramControl.Name = "tsProgramControl"
        Me.tsProgramControl.Size = New System.Drawing.Size(406, 25)
        Me.tsProgramControl.TabIndex = 31
        Me.tsProgramControl.Text = "ToolStrip1"
        '
        'tscboSelectProgram
        '
        Me.tscboSelectProgram.Name = "tscboSelectProgram"
        Me.tscboSelectProgram.Size = New System.Drawing.Size(121, 25)
        Me.tscboSelectProgram.ToolTipText = "Start execution at selected Label"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnSimulator
        '
        Me.tsbtnSimulator.CheckOnClick = True
        Me.tsbtnSimulator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnSimulator.Image = CType(resources.GetObject("tsbtnSimulator.Image"), System.Drawing.Image)
        Me.tsbtnSimulator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSimulator.Name = "tsbtnSimulator"
        Me.tsbtnSimulator.Size = New System.Drawing.Size(30, 22)
        Me.tsbtnSimulator.Text = "SIM"
        Me.tsbtnSimulator.ToolTipText = "Simulate Drive Action"
        Me.tsbtnSimulator.Visible = False
        '
        'tsbtnMotor
        '
        Me.tsbtnMotor.CheckOnClick = True
        Me.tsbtnMotor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnMotor.Image = CType(resources.GetObject("tsbtnMotor.Image"), System.Drawing.Image)
        Me.tsbtnMotor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMotor.Name = "tsbtnMotor"
        Me.tsbtnMotor.Size = New System.Drawing.Size(33, 22)
        Me.tsbtnMotor.Text = "DRV"
        Me.tsbtnMotor.ToolTipText = "Send to Drive"
        Me.tsbtnMotor.Visible = False
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator11.Visible = False
        '
        'tsbtnRun
        '
        Me.tsbtnRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRun.Enabled = False
        Me.tsbtnRun.Image = CType(resources.GetObject("tsbtnRun.Image"), System.Drawing.Image)
        Me.tsbtnRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRun.Name = "tsbtnRun"
        Me.tsbtnRun.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnRun.ToolTipText = "Run Currently Selected Program"
        '
        'tsbtnPause
        '
        Me.tsbtnPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPause.Enabled = False
        Me.tsbtnPause.Image = CType(resources.GetObject("tsbtnPause.Image"), System.Drawing.Image)
        Me.tsbtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnPause.Name = "tsbtnPause"
        Me.tsbtnPause.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnPause.ToolTipText = "Pause Currently Running Program"
        '
        'tsbtnStop
        '
        Me.tsbtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnStop.Enabled = False
        Me.tsbtnStop.Image = CType(resources.GetObject("tsbtnStop.Image"), System.Drawing.Image)
        Me.tsbtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStop.Name = "tsbtnStop"
        Me.tsbtnStop.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnStop.ToolTipText = "Stop Currently Running Program"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnStepInto
        '
        Me.tsbtnStepInto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnStepInto.Enabled = False
        Me.tsbtnStepInto.Image = CType(resources.GetObject("tsbtnStepInto.Image"), System.Drawing.Image)
        Me.tsbtnStepInto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStepInto.Name = "tsbtnStepInto"
        Me.tsbtnStepInto.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnStepInto.ToolTipText = "Step Through Currently Selected Program"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnBP
        '
        Me.tsbtnBP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnBP.Enabled = False
        Me.tsbtnBP.Image = CType(resources.GetObject("tsbtnBP.Image"), System.Drawing.Image)
        Me.tsbtnBP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBP.Name = "tsbtnBP"
        Me.tsbtnBP.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnBP.ToolTipText = "Toggle Break Point at Current Program Line"
        '
        'tsbtnAddWatch
        '
        Me.tsbtnAddWatch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnAddWatch.Enabled = False
        Me.tsbtnAddWatch.Image = CType(resources.GetObject("tsbtnAddWatch.Image"), System.Drawing.Image)
        Me.tsbtnAddWatch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnAddWatch.Name = "tsbtnAddWatch"
        Me.tsbtnAddWatch.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnAddWatch.ToolTipText = "Add to Watch List"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnErrorLog
        '
        Me.tsbtnErrorLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnErrorLog.Enabled = False
        Me.tsbtnErrorLog.Image = CType(resources.GetObject("tsbtnErrorLog.Image"), System.Drawing.Image)
        Me.tsbtnErrorLog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnErrorLog.Name = "tsbtnErrorLog"
        Me.tsbtnErrorLog.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnErrorLog.ToolTipText = "Send Error Log to Print Console"
        '
        'tsbtnStackViewer
        '
        Me.tsbtnStackViewer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnStackViewer.Enabled = False
        Me.tsbtnStackViewer.Image = CType(resources.GetObject("tsbtnStackViewer.Image"), System.Drawing.Image)
        Me.tsbtnStackViewer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStackViewer.Name = "tsbtnStackViewer"
        Me.tsbtnStackViewer.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnStackViewer.ToolTipText = "Show Simulator User Program Call Stack"
        '
        'tsSep
        '
        Me.tsSep.Name = "tsSep"
        Me.tsSep.Size = New System.Drawing.Size(6, 25)
        Me.tsSep.Visible = False
        '
        'tsbtnRates
        '
        Me.tsbtnRates.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRates.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnu1mSec, Me.tsmnu2mSec, Me.tsmnu5mSec, Me.tsmnu10mSec, Me.tsmnu20mSec, Me.tsmnu50mSec, Me.tsmnu100mSec, Me.tsmnu200mSec, Me.tsmnu500mSec, Me.tsmnu1Sec, Me.tsmnu2Sec, Me.tsmnu5Sec, Me.tsmnu10Sec})
        Me.tsbtnRates.Image = CType(resources.GetObject("tsbtnRates.Image"), System.Drawing.Image)
        Me.tsbtnRates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRates.Name = "tsbtnRates"
        Me.tsbtnRates.Size = New System.Drawing.Size(29, 22)
        Me.tsbtnRates.Text = "Rates"
        Me.tsbtnRates.Visible = False
        '
        'tsmnu1mSec
        '
        Me.tsmnu1mSec.Name = "tsmnu1mSec"
        Me.tsmnu1mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu1mSec.Text = ".001 Sec"
        '
        'tsmnu2mSec
        '
        Me.tsmnu2mSec.Name = "tsmnu2mSec"
        Me.tsmnu2mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu2mSec.Text = ".002 Sec"
        '
        'tsmnu5mSec
        '
        Me.tsmnu5mSec.Name = "tsmnu5mSec"
        Me.tsmnu5mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu5mSec.Text = ".005 Sec"
        '
        'tsmnu10mSec
        '
        Me.tsmnu10mSec.Name = "tsmnu10mSec"
        Me.tsmnu10mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu10mSec.Text = ".01 Sec"
        '
        'tsmnu20mSec
        '
        Me.tsmnu20mSec.Name = "tsmnu20mSec"
        Me.tsmnu20mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu20mSec.Text = ".02 Sec"
        '
        'tsmnu50mSec
        '
        Me.tsmnu50mSec.Name = "tsmnu50mSec"
        Me.tsmnu50mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu50mSec.Text = ".05 Sec"
        '
        'tsmnu100mSec
        '
        Me.tsmnu100mSec.Name = "tsmnu100mSec"
        Me.tsmnu100mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu100mSec.Text = ".1 Sec"
        '
        'tsmnu200mSec
        '
        Me.tsmnu200mSec.Name = "tsmnu200mSec"
        Me.tsmnu200mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu200mSec.Text = ".2 Sec"
        '
        'tsmnu500mSec
        '
        Me.tsmnu500mSec.Name = "tsmnu500mSec"
        Me.tsmnu500mSec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu500mSec.Text = ".5 Sec"
        '
        'tsmnu1Sec
        '
        Me.tsmnu1Sec.Name = "tsmnu1Sec"
        Me.tsmnu1Sec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu1Sec.Text = "1 Sec"
        '
        'tsmnu2Sec
        '
        Me.tsmnu2Sec.Name = "tsmnu2Sec"
        Me.tsmnu2Sec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu2Sec.Text = "2 Sec"
        '
        'tsmnu5Sec
        '
        Me.tsmnu5Sec.Name = "tsmnu5Sec"
        Me.tsmnu5Sec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu5Sec.Text = "5 Sec"
        '
        'tsmnu10Sec
        '
        Me.tsmnu10Sec.Name = "tsmnu10Sec"
        Me.tsmnu10Sec.Size = New System.Drawing.Size(115, 22)
        Me.tsmnu10Sec.Text = "10 Sec"
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(320, 507)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(71, 23)
        Me.btnDone.TabIndex = 124
        Me.btnDone.Text = "Done"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'RunPgmTmr
        '
        '
        'MotionTmr
        '
        Me.MotionTmr.Interval = 1
        '
        'MSecTmr
        '
        Me.MSecTmr.Interval = 1
        '
        'Trip_Tmr
        '
        '
        'txtErrorMsg
        '
        Me.txtErrorMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtErrorMsg.Location = New System.Drawing.Point(15, 512)
        Me.txtErrorMsg.Name = "txtErrorMsg"
        Me.txtErrorMsg.ReadOnly = True
        Me.txtErrorMsg.Size = New System.Drawing.Size(273, 13)
        Me.txtErrorMsg.TabIndex = 125
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(151, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'alphadwn
        '
        Me.alphadwn.Name = "alphadwn"
        Me.alphadwn.Size = New System.Drawing.Size(154, 22)
        Me.alphadwn.Text = "Sort Ascending"
        Me.alphadwn.Visible = False
        '
        'alphaup
        '
        Me.alphaup.Name = "alphaup"
        Me.alphaup.Size = New System.Drawing.Size(154, 22)
        Me.alphaup.Text = "Sort Decending"
        Me.alphaup.Visible = False
        '
        'asentered
        '
        Me.asentered.Name = "asentered"
        Me.asentered.Size = New System.Drawing.Size(154, 22)
        Me.asentered.Text = "Sort as Entered"
        Me.asentered.Visible = False
        '
        'frmSimulator
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(406, 538)
        Me.Controls.Add(Me.txtErrorMsg)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.tsProgramControl)
        Me.Controls.Add(Me.gbProgramControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSimulator"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VALNOTRA Simulator"
        Me.gbProgramControl.ResumeLayout(False)
        Me.gbProgramControl.PerformLayout()
        Me.pnlPgmDisplay.ResumeLayout(False)
        Me.pnlPgmDisplay.PerformLayout()
        Me.pnlIO.ResumeLayout(False)
        Me.pnlIO.PerformLayout()
        CType(Me.nudAnalogIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuVelocity.ResumeLayout(False)
        Me.mnuPosition.ResumeLayout(False)
        Me.gbxPrintConsole.ResumeLayout(False)
        Me.gbxPrintConsole.PerformLayout()
        Me.mnuPrtConsole.ResumeLayout(False)
        Me.gbxWatchList.ResumeLayout(False)
        Me.mnuWatchList.ResumeLayout(False)
        Me.pnlGraph.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlASMD_IO.ResumeLayout(False)
        Me.pnlASMD_IO.PerformLayout()
        CType(Me.nudIO5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsProgramControl.ResumeLayout(False)
        Me.tsProgramControl.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
