<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalMDIIOSettings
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
        Me.btnSet = New System.Windows.Forms.Button()
        Me.cboActiveI5 = New System.Windows.Forms.ComboBox()
        Me.cboType7 = New System.Windows.Forms.ComboBox()
        Me.txt7 = New System.Windows.Forms.TextBox()
        Me.cboActive7 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.ckbSetChangesOnly = New System.Windows.Forms.CheckBox()
        Me.txtI5 = New System.Windows.Forms.TextBox()
        Me.txt11 = New System.Windows.Forms.TextBox()
        Me.txt10 = New System.Windows.Forms.TextBox()
        Me.txt9 = New System.Windows.Forms.TextBox()
        Me.txt4 = New System.Windows.Forms.TextBox()
        Me.txt3 = New System.Windows.Forms.TextBox()
        Me.txt2 = New System.Windows.Forms.TextBox()
        Me.txt1 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboActive11 = New System.Windows.Forms.ComboBox()
        Me.cboType11 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboActive10 = New System.Windows.Forms.ComboBox()
        Me.cboActive9 = New System.Windows.Forms.ComboBox()
        Me.cboActive4 = New System.Windows.Forms.ComboBox()
        Me.cboActive3 = New System.Windows.Forms.ComboBox()
        Me.cboActive2 = New System.Windows.Forms.ComboBox()
        Me.cboActive1 = New System.Windows.Forms.ComboBox()
        Me.cboTypeI5 = New System.Windows.Forms.ComboBox()
        Me.cboType10 = New System.Windows.Forms.ComboBox()
        Me.cboType4 = New System.Windows.Forms.ComboBox()
        Me.cboType3 = New System.Windows.Forms.ComboBox()
        Me.cboType2 = New System.Windows.Forms.ComboBox()
        Me.cboType9 = New System.Windows.Forms.ComboBox()
        Me.cboType1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt12 = New System.Windows.Forms.TextBox()
        Me.cboActive12 = New System.Windows.Forms.ComboBox()
        Me.cboType12 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt13 = New System.Windows.Forms.TextBox()
        Me.cboActive13 = New System.Windows.Forms.ComboBox()
        Me.cboType13 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboSrcSnk12 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk11 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk10 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk9 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk4 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk3 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk2 = New System.Windows.Forms.ComboBox()
        Me.cboSrcSnk1 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboType8 = New System.Windows.Forms.ComboBox()
        Me.txt8 = New System.Windows.Forms.TextBox()
        Me.cboActive8 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(427, 384)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 23)
        Me.btnCancel.TabIndex = 87
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(323, 384)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(71, 23)
        Me.btnSet.TabIndex = 86
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'cboActiveI5
        '
        Me.cboActiveI5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActiveI5.FormattingEnabled = True
        Me.cboActiveI5.Location = New System.Drawing.Point(166, 351)
        Me.cboActiveI5.Name = "cboActiveI5"
        Me.cboActiveI5.Size = New System.Drawing.Size(70, 21)
        Me.cboActiveI5.TabIndex = 83
        '
        'cboType7
        '
        Me.cboType7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType7.FormattingEnabled = True
        Me.cboType7.Items.AddRange(New Object() {"Step In", "Quad A In", "StpUp In", "Stepr Out", "Quad A Out", "StpUp Out"})
        Me.cboType7.Location = New System.Drawing.Point(63, 140)
        Me.cboType7.Name = "cboType7"
        Me.cboType7.Size = New System.Drawing.Size(97, 21)
        Me.cboType7.TabIndex = 95
        '
        'txt7
        '
        Me.txt7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt7.Location = New System.Drawing.Point(323, 140)
        Me.txt7.Name = "txt7"
        Me.txt7.Size = New System.Drawing.Size(175, 20)
        Me.txt7.TabIndex = 94
        '
        'cboActive7
        '
        Me.cboActive7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive7.FormattingEnabled = True
        Me.cboActive7.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive7.Location = New System.Drawing.Point(167, 139)
        Me.cboActive7.Name = "cboActive7"
        Me.cboActive7.Size = New System.Drawing.Size(70, 21)
        Me.cboActive7.TabIndex = 93
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(4, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 28)
        Me.Label14.TabIndex = 92
        Me.Label14.Text = "Step Input (IO 7)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ckbSetChangesOnly
        '
        Me.ckbSetChangesOnly.AutoSize = True
        Me.ckbSetChangesOnly.Location = New System.Drawing.Point(63, 388)
        Me.ckbSetChangesOnly.Name = "ckbSetChangesOnly"
        Me.ckbSetChangesOnly.Size = New System.Drawing.Size(111, 17)
        Me.ckbSetChangesOnly.TabIndex = 85
        Me.ckbSetChangesOnly.Text = "Set Changes Only"
        Me.ckbSetChangesOnly.UseVisualStyleBackColor = True
        '
        'txtI5
        '
        Me.txtI5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtI5.Location = New System.Drawing.Point(323, 351)
        Me.txtI5.Name = "txtI5"
        Me.txtI5.Size = New System.Drawing.Size(175, 20)
        Me.txtI5.TabIndex = 84
        '
        'txt11
        '
        Me.txt11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt11.Location = New System.Drawing.Point(323, 249)
        Me.txt11.Name = "txt11"
        Me.txt11.Size = New System.Drawing.Size(175, 20)
        Me.txt11.TabIndex = 81
        '
        'txt10
        '
        Me.txt10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt10.Location = New System.Drawing.Point(323, 224)
        Me.txt10.Name = "txt10"
        Me.txt10.Size = New System.Drawing.Size(175, 20)
        Me.txt10.TabIndex = 78
        '
        'txt9
        '
        Me.txt9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt9.Location = New System.Drawing.Point(323, 197)
        Me.txt9.Name = "txt9"
        Me.txt9.Size = New System.Drawing.Size(175, 20)
        Me.txt9.TabIndex = 75
        '
        'txt4
        '
        Me.txt4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt4.Location = New System.Drawing.Point(323, 109)
        Me.txt4.Name = "txt4"
        Me.txt4.Size = New System.Drawing.Size(175, 20)
        Me.txt4.TabIndex = 72
        '
        'txt3
        '
        Me.txt3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt3.Location = New System.Drawing.Point(323, 82)
        Me.txt3.Name = "txt3"
        Me.txt3.Size = New System.Drawing.Size(175, 20)
        Me.txt3.TabIndex = 69
        '
        'txt2
        '
        Me.txt2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt2.Location = New System.Drawing.Point(323, 54)
        Me.txt2.Name = "txt2"
        Me.txt2.Size = New System.Drawing.Size(175, 20)
        Me.txt2.TabIndex = 62
        '
        'txt1
        '
        Me.txt1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt1.Location = New System.Drawing.Point(323, 27)
        Me.txt1.Name = "txt1"
        Me.txt1.Size = New System.Drawing.Size(175, 20)
        Me.txt1.TabIndex = 56
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(320, 9)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = "Comment"
        '
        'cboActive11
        '
        Me.cboActive11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive11.FormattingEnabled = True
        Me.cboActive11.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive11.Location = New System.Drawing.Point(167, 249)
        Me.cboActive11.Name = "cboActive11"
        Me.cboActive11.Size = New System.Drawing.Size(70, 21)
        Me.cboActive11.TabIndex = 80
        '
        'cboType11
        '
        Me.cboType11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType11.FormattingEnabled = True
        Me.cboType11.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType11.Location = New System.Drawing.Point(63, 249)
        Me.cboType11.Name = "cboType11"
        Me.cboType11.Size = New System.Drawing.Size(97, 21)
        Me.cboType11.TabIndex = 79
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(164, 335)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 90
        Me.Label12.Text = "Level"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(60, 335)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 89
        Me.Label11.Text = "Type"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 347)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 30)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "Analog (IO 5)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboActive10
        '
        Me.cboActive10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive10.FormattingEnabled = True
        Me.cboActive10.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive10.Location = New System.Drawing.Point(167, 223)
        Me.cboActive10.Name = "cboActive10"
        Me.cboActive10.Size = New System.Drawing.Size(70, 21)
        Me.cboActive10.TabIndex = 77
        '
        'cboActive9
        '
        Me.cboActive9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive9.FormattingEnabled = True
        Me.cboActive9.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive9.Location = New System.Drawing.Point(167, 197)
        Me.cboActive9.Name = "cboActive9"
        Me.cboActive9.Size = New System.Drawing.Size(70, 21)
        Me.cboActive9.TabIndex = 74
        '
        'cboActive4
        '
        Me.cboActive4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive4.FormattingEnabled = True
        Me.cboActive4.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive4.Location = New System.Drawing.Point(167, 108)
        Me.cboActive4.Name = "cboActive4"
        Me.cboActive4.Size = New System.Drawing.Size(70, 21)
        Me.cboActive4.TabIndex = 71
        '
        'cboActive3
        '
        Me.cboActive3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive3.FormattingEnabled = True
        Me.cboActive3.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive3.Location = New System.Drawing.Point(167, 82)
        Me.cboActive3.Name = "cboActive3"
        Me.cboActive3.Size = New System.Drawing.Size(70, 21)
        Me.cboActive3.TabIndex = 67
        '
        'cboActive2
        '
        Me.cboActive2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive2.FormattingEnabled = True
        Me.cboActive2.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive2.Location = New System.Drawing.Point(167, 54)
        Me.cboActive2.Name = "cboActive2"
        Me.cboActive2.Size = New System.Drawing.Size(70, 21)
        Me.cboActive2.TabIndex = 61
        '
        'cboActive1
        '
        Me.cboActive1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive1.FormattingEnabled = True
        Me.cboActive1.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive1.Location = New System.Drawing.Point(167, 26)
        Me.cboActive1.Name = "cboActive1"
        Me.cboActive1.Size = New System.Drawing.Size(70, 21)
        Me.cboActive1.TabIndex = 55
        '
        'cboTypeI5
        '
        Me.cboTypeI5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypeI5.FormattingEnabled = True
        Me.cboTypeI5.Items.AddRange(New Object() {"Volts", "Current", ""})
        Me.cboTypeI5.Location = New System.Drawing.Point(63, 351)
        Me.cboTypeI5.Name = "cboTypeI5"
        Me.cboTypeI5.Size = New System.Drawing.Size(97, 21)
        Me.cboTypeI5.TabIndex = 82
        '
        'cboType10
        '
        Me.cboType10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType10.FormattingEnabled = True
        Me.cboType10.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType10.Location = New System.Drawing.Point(63, 223)
        Me.cboType10.Name = "cboType10"
        Me.cboType10.Size = New System.Drawing.Size(97, 21)
        Me.cboType10.TabIndex = 76
        '
        'cboType4
        '
        Me.cboType4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType4.FormattingEnabled = True
        Me.cboType4.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType4.Location = New System.Drawing.Point(63, 108)
        Me.cboType4.Name = "cboType4"
        Me.cboType4.Size = New System.Drawing.Size(97, 21)
        Me.cboType4.TabIndex = 70
        '
        'cboType3
        '
        Me.cboType3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType3.FormattingEnabled = True
        Me.cboType3.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType3.Location = New System.Drawing.Point(63, 82)
        Me.cboType3.Name = "cboType3"
        Me.cboType3.Size = New System.Drawing.Size(97, 21)
        Me.cboType3.TabIndex = 64
        '
        'cboType2
        '
        Me.cboType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType2.FormattingEnabled = True
        Me.cboType2.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType2.Location = New System.Drawing.Point(63, 54)
        Me.cboType2.Name = "cboType2"
        Me.cboType2.Size = New System.Drawing.Size(97, 21)
        Me.cboType2.TabIndex = 58
        '
        'cboType9
        '
        Me.cboType9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType9.FormattingEnabled = True
        Me.cboType9.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType9.Location = New System.Drawing.Point(63, 197)
        Me.cboType9.Name = "cboType9"
        Me.cboType9.Size = New System.Drawing.Size(97, 21)
        Me.cboType9.TabIndex = 73
        '
        'cboType1
        '
        Me.cboType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType1.FormattingEnabled = True
        Me.cboType1.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV"})
        Me.cboType1.Location = New System.Drawing.Point(63, 26)
        Me.cboType1.Name = "cboType1"
        Me.cboType1.Size = New System.Drawing.Size(97, 21)
        Me.cboType1.TabIndex = 53
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 252)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "IO 11"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 226)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "IO 10"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "IO 9"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "IO 4"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "IO 3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "IO 2"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "IO 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(164, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Active"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Type"
        '
        'txt12
        '
        Me.txt12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt12.Location = New System.Drawing.Point(323, 276)
        Me.txt12.Name = "txt12"
        Me.txt12.Size = New System.Drawing.Size(175, 20)
        Me.txt12.TabIndex = 99
        '
        'cboActive12
        '
        Me.cboActive12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive12.FormattingEnabled = True
        Me.cboActive12.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive12.Location = New System.Drawing.Point(167, 276)
        Me.cboActive12.Name = "cboActive12"
        Me.cboActive12.Size = New System.Drawing.Size(70, 21)
        Me.cboActive12.TabIndex = 98
        '
        'cboType12
        '
        Me.cboType12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType12.FormattingEnabled = True
        Me.cboType12.Items.AddRange(New Object() {"USER INPUT", "HOME", "LIMIT PLUS", "LIMIT MINUS", "GO", "STOP", "PAUSE", "JOG PLUS", "JOG MINUS", "RESET", "USER OUTPUT", "MOVING", "ERROR", "STALL", "VCHG", "LR", "MVGPOS", "ASACTV", "MUACTV", "ENCAOUT", "ATTNOUT"})
        Me.cboType12.Location = New System.Drawing.Point(63, 276)
        Me.cboType12.Name = "cboType12"
        Me.cboType12.Size = New System.Drawing.Size(97, 21)
        Me.cboType12.TabIndex = 97
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 279)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 13)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "IO 12"
        '
        'txt13
        '
        Me.txt13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt13.Location = New System.Drawing.Point(323, 306)
        Me.txt13.Name = "txt13"
        Me.txt13.Size = New System.Drawing.Size(175, 20)
        Me.txt13.TabIndex = 103
        '
        'cboActive13
        '
        Me.cboActive13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive13.FormattingEnabled = True
        Me.cboActive13.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive13.Location = New System.Drawing.Point(167, 306)
        Me.cboActive13.Name = "cboActive13"
        Me.cboActive13.Size = New System.Drawing.Size(70, 21)
        Me.cboActive13.TabIndex = 102
        '
        'cboType13
        '
        Me.cboType13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType13.FormattingEnabled = True
        Me.cboType13.Items.AddRange(New Object() {"CAPTURE IN", "TRIP OUT"})
        Me.cboType13.Location = New System.Drawing.Point(63, 306)
        Me.cboType13.Name = "cboType13"
        Me.cboType13.Size = New System.Drawing.Size(97, 21)
        Me.cboType13.TabIndex = 101
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(1, 302)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 27)
        Me.Label16.TabIndex = 100
        Me.Label16.Text = "Cap/Trip (IO 13)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboSrcSnk12
        '
        Me.cboSrcSnk12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk12.FormattingEnabled = True
        Me.cboSrcSnk12.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk12.Location = New System.Drawing.Point(245, 276)
        Me.cboSrcSnk12.Name = "cboSrcSnk12"
        Me.cboSrcSnk12.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk12.TabIndex = 113
        '
        'cboSrcSnk11
        '
        Me.cboSrcSnk11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk11.FormattingEnabled = True
        Me.cboSrcSnk11.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk11.Location = New System.Drawing.Point(245, 249)
        Me.cboSrcSnk11.Name = "cboSrcSnk11"
        Me.cboSrcSnk11.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk11.TabIndex = 111
        '
        'cboSrcSnk10
        '
        Me.cboSrcSnk10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk10.FormattingEnabled = True
        Me.cboSrcSnk10.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk10.Location = New System.Drawing.Point(245, 223)
        Me.cboSrcSnk10.Name = "cboSrcSnk10"
        Me.cboSrcSnk10.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk10.TabIndex = 110
        '
        'cboSrcSnk9
        '
        Me.cboSrcSnk9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk9.FormattingEnabled = True
        Me.cboSrcSnk9.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk9.Location = New System.Drawing.Point(245, 197)
        Me.cboSrcSnk9.Name = "cboSrcSnk9"
        Me.cboSrcSnk9.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk9.TabIndex = 109
        '
        'cboSrcSnk4
        '
        Me.cboSrcSnk4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk4.FormattingEnabled = True
        Me.cboSrcSnk4.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk4.Location = New System.Drawing.Point(245, 108)
        Me.cboSrcSnk4.Name = "cboSrcSnk4"
        Me.cboSrcSnk4.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk4.TabIndex = 108
        '
        'cboSrcSnk3
        '
        Me.cboSrcSnk3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk3.FormattingEnabled = True
        Me.cboSrcSnk3.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk3.Location = New System.Drawing.Point(245, 82)
        Me.cboSrcSnk3.Name = "cboSrcSnk3"
        Me.cboSrcSnk3.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk3.TabIndex = 107
        '
        'cboSrcSnk2
        '
        Me.cboSrcSnk2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk2.FormattingEnabled = True
        Me.cboSrcSnk2.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk2.Location = New System.Drawing.Point(245, 54)
        Me.cboSrcSnk2.Name = "cboSrcSnk2"
        Me.cboSrcSnk2.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk2.TabIndex = 106
        '
        'cboSrcSnk1
        '
        Me.cboSrcSnk1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSrcSnk1.FormattingEnabled = True
        Me.cboSrcSnk1.Items.AddRange(New Object() {"SINK", "SOURCE"})
        Me.cboSrcSnk1.Location = New System.Drawing.Point(245, 26)
        Me.cboSrcSnk1.Name = "cboSrcSnk1"
        Me.cboSrcSnk1.Size = New System.Drawing.Size(70, 21)
        Me.cboSrcSnk1.TabIndex = 105
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(242, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Source/Sink"
        '
        'cboType8
        '
        Me.cboType8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType8.FormattingEnabled = True
        Me.cboType8.Items.AddRange(New Object() {"Dir In", "Quad B In", "StpDn In", "Dir Out", "Quad B Out", "StpDn Out"})
        Me.cboType8.Location = New System.Drawing.Point(63, 167)
        Me.cboType8.Name = "cboType8"
        Me.cboType8.Size = New System.Drawing.Size(97, 21)
        Me.cboType8.TabIndex = 118
        '
        'txt8
        '
        Me.txt8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txt8.Location = New System.Drawing.Point(323, 167)
        Me.txt8.Name = "txt8"
        Me.txt8.Size = New System.Drawing.Size(175, 20)
        Me.txt8.TabIndex = 117
        '
        'cboActive8
        '
        Me.cboActive8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboActive8.FormattingEnabled = True
        Me.cboActive8.Items.AddRange(New Object() {"LOW", "HIGH"})
        Me.cboActive8.Location = New System.Drawing.Point(167, 166)
        Me.cboActive8.Name = "cboActive8"
        Me.cboActive8.Size = New System.Drawing.Size(70, 21)
        Me.cboActive8.TabIndex = 116
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(4, 162)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 28)
        Me.Label18.TabIndex = 115
        Me.Label18.Text = "Dir Input (IO 8)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGlobalMDIIOSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(513, 419)
        Me.ControlBox = False
        Me.Controls.Add(Me.cboType8)
        Me.Controls.Add(Me.txt8)
        Me.Controls.Add(Me.cboActive8)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cboSrcSnk12)
        Me.Controls.Add(Me.cboSrcSnk11)
        Me.Controls.Add(Me.cboSrcSnk10)
        Me.Controls.Add(Me.cboSrcSnk9)
        Me.Controls.Add(Me.cboSrcSnk4)
        Me.Controls.Add(Me.cboSrcSnk3)
        Me.Controls.Add(Me.cboSrcSnk2)
        Me.Controls.Add(Me.cboSrcSnk1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txt13)
        Me.Controls.Add(Me.cboActive13)
        Me.Controls.Add(Me.cboType13)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txt12)
        Me.Controls.Add(Me.cboActive12)
        Me.Controls.Add(Me.cboType12)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.cboActiveI5)
        Me.Controls.Add(Me.cboType7)
        Me.Controls.Add(Me.txt7)
        Me.Controls.Add(Me.cboActive7)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.ckbSetChangesOnly)
        Me.Controls.Add(Me.txtI5)
        Me.Controls.Add(Me.txt11)
        Me.Controls.Add(Me.txt10)
        Me.Controls.Add(Me.txt9)
        Me.Controls.Add(Me.txt4)
        Me.Controls.Add(Me.txt3)
        Me.Controls.Add(Me.txt2)
        Me.Controls.Add(Me.txt1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cboActive11)
        Me.Controls.Add(Me.cboType11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboActive10)
        Me.Controls.Add(Me.cboActive9)
        Me.Controls.Add(Me.cboActive4)
        Me.Controls.Add(Me.cboActive3)
        Me.Controls.Add(Me.cboActive2)
        Me.Controls.Add(Me.cboActive1)
        Me.Controls.Add(Me.cboTypeI5)
        Me.Controls.Add(Me.cboType10)
        Me.Controls.Add(Me.cboType4)
        Me.Controls.Add(Me.cboType3)
        Me.Controls.Add(Me.cboType2)
        Me.Controls.Add(Me.cboType9)
        Me.Controls.Add(Me.cboType1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmGlobalMDIIOSettings"
        Me.Text = "Global I/O Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents cboActiveI5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType7 As System.Windows.Forms.ComboBox
    Friend WithEvents txt7 As System.Windows.Forms.TextBox
    Friend WithEvents cboActive7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ckbSetChangesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents txtI5 As System.Windows.Forms.TextBox
    Friend WithEvents txt11 As System.Windows.Forms.TextBox
    Friend WithEvents txt10 As System.Windows.Forms.TextBox
    Friend WithEvents txt9 As System.Windows.Forms.TextBox
    Friend WithEvents txt4 As System.Windows.Forms.TextBox
    Friend WithEvents txt3 As System.Windows.Forms.TextBox
    Friend WithEvents txt2 As System.Windows.Forms.TextBox
    Friend WithEvents txt1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboActive11 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboActive10 As System.Windows.Forms.ComboBox
    Friend WithEvents cboActive9 As System.Windows.Forms.ComboBox
    Friend WithEvents cboActive4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboActive3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboActive2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboActive1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboTypeI5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType10 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType9 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt12 As System.Windows.Forms.TextBox
    Friend WithEvents cboActive12 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt13 As System.Windows.Forms.TextBox
    Friend WithEvents cboActive13 As System.Windows.Forms.ComboBox
    Friend WithEvents cboType13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboSrcSnk12 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk11 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk10 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk9 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboSrcSnk1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboType8 As System.Windows.Forms.ComboBox
    Friend WithEvents txt8 As System.Windows.Forms.TextBox
    Friend WithEvents cboActive8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
End Class
