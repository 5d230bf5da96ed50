using System.Drawing;
using System.IO.Ports;
using System.Windows.Forms;

namespace prjLexiumLMDxP
{
	partial class frmMain
	{
		private System.ComponentModel.IContainer components;
		internal MenuStrip MenuStrip1;
		internal ToolStripMenuItem mnuHartBeatEnb, mnuAbout;
		internal TabControl tabMain, TabAccuStep, TabMotion;
		internal TabPage tpSetup, tpParam, tpMotion, tpStatus, tpBasic, tpDrive, tpEncoder, tpFactory, tpProfile, tpInputs;
		internal GroupBox fraViewMode, fraAppSelect, fraPY, fraQD, fraContC, fraCheckSum, fraDG, fraES, fraDE, fraTorque, fraCI, fraCIb, fraIA, fraAO, fraAM;
		internal GroupBox fraENCft, fraPNft, fraSNft, fraPWMft, fraOptionSet;
		internal RadioButton radBasicMode, radAdvancedMode, radPYdis, radPYenb, radQDdis, radQDenb, radCntCdis, radCntCenb, radCntCaddy;
		internal RadioButton radCKoff, radCK1, radCK2, radDGenb, radDGdis, radES0, radES1, radES2, radES3, radDEenb, radDEdis, radAM0, radAM1, radAM2, radAM3;
		internal CheckBox chkCI1, chkCI2, chkCI1b, chkCI2b, chkIA, chkMU, chkPScan;
		internal NumericUpDown nupdnApp, nupdnEM, nupdnBD, nupdnMSEL, nupdnHC, nupdnRC, nupdnHT, nupdnTQ;
		internal NumericUpDown nupdnMSELb, nupdnHCb, nupdnRCb, nupdnHTb, nupdnCMb, nupdnFMb, nupdnEAb, nupdnFEb;
		internal NumericUpDown nupdnEA, nupdnFE, nupdnFM, nupdnCM, nupdnEL, nupdnAS, nupdnCA, nupdnCA2, nupdnCC, nupdnCB;
		internal NumericUpDown nupdnA, nupdnD, nupdnVI, nupdnVM, nupdnMT, nupdnVF, nupdnLD, nupdnLG, nupdnMF, nupdnSS, nupdnLT, nupdnMU;
		internal NumericUpDown nupdnID, nupdnDD, nupdnSD, nupdnSP, nupdnWT, nupdnAF, nupdnAC, nupdnAD, nupdnAA;
		internal TextBox txtApp, txtEM, txtBD, txtDN, txtFWVer, txtHWVer, txtBTver, txtMSEL, txtHC, txtRC, txtHT, txtTQ, txtDE;
		internal TextBox txtMSELb, txtHCb, txtRCb, txtHTb, txtCMb, txtFMb, txtEAb, txtFEb, txtFWVerB, txtHWVerB;
		internal TextBox txtEA, txtFE, txtFM, txtCM, txtEL, txtAS, txtCA, txtCA2, txtCC, txtCB;
		internal TextBox txtA, txtD, txtVI, txtVM, txtMT, txtVF, txtLD, txtLG, txtMF, txtSS, txtLT, txtMU, txtSL;
		internal TextBox txtID, txtDD, txtSD, txtSP, txtWT, txtAF, txtAC, txtAD, txtAA;
		internal TextBox txtV, txtMV, txtVC, txtLL, txtLR, txtST, txtT, txtAI, txtAV, txtBV, txtVT, txtER;
		internal TextBox txtENClineFT, txtPNft, txtSNft, txtMSKft, txtPERft, txtFRQft, txtCTLft, txtOpt1, txtOpt2, txtOpt3;
		internal Button cmdRecall, cmdSet, cmdRestore, cmdFindCom, cmdFDb, cmdERreset, cmdSL, cmdSC0, cmdSC1, cmdCF, cmdLoadAp;
		internal Label lblDebug;
		internal StatusStrip StatusStrip1;
		internal ToolStripStatusLabel tsslblPic, tsslblComStat, tsslMDriveStat, tsslHartBeatInd, lblDLstatus;
		internal ToolStripProgressBar ssbProgBar;
		internal SerialPort SerialPort1;
		internal Timer tmrHeartBeat, tDelay, tUsageTimer;
		internal ToolTip tooltip1;

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null) components.Dispose();
			base.Dispose(disposing);
		}

		// Parameter rows: caption, up/down and display box, three columns of 12 rows a page
		static Point Cell(int r) => new Point(8 + 290 * (r / 12), 10 + 27 * (r % 12));

		static Label Lbl(Control p, Point at, string text)
		{
			var l = new Label { Text = text, Location = at, AutoSize = true };
			p.Controls.Add(l);
			return l;
		}

		static TextBox Txt(Control p, string name, Point at, int w = 80, bool ro = true)
		{
			var t = new TextBox { Name = name, Location = at, Width = w, ReadOnly = ro };
			p.Controls.Add(t);
			return t;
		}

		static void Row(Control p, int r, string mn, string caption, out NumericUpDown nud, out TextBox txt, decimal max, decimal min = 0)
		{
			Point at = Cell(r);
			Lbl(p, at, caption);
			nud = new NumericUpDown { Name = "nupdn" + mn, Location = new Point(at.X + 100, at.Y), Width = 80, Maximum = max, Minimum = min };
			p.Controls.Add(nud);
			txt = Txt(p, "txt" + mn, new Point(at.X + 185, at.Y), 95);
		}

		static TextBox Display(Control p, int r, string name, string caption)
		{
			Lbl(p, Cell(r), caption);
			return Txt(p, name, Cell(r) + new Size(100, 0), 120);
		}

		static GroupBox Frame(Control p, string name, string text, int x, int y, int w, int h)
		{
			var g = new GroupBox { Name = name, Text = text, Location = new Point(x, y), Size = new Size(w, h) };
			p.Controls.Add(g);
			return g;
		}

		static RadioButton Rad(GroupBox g, string name, string text, int i)
		{
			var r = new RadioButton { Name = name, Text = text, Location = new Point(10, 18 + 20 * i), AutoSize = true };
			g.Controls.Add(r);
			return r;
		}

		static CheckBox Chk(Control p, string name, string text, int x, int y)
		{
			var c = new CheckBox { Name = name, Text = text, Location = new Point(x, y), AutoSize = true };
			p.Controls.Add(c);
			return c;
		}

		static Button Cmd(Control p, string name, string text, int i)
		{
			var b = new Button { Name = name, Text = text, Location = new Point(5 + 86 * i, 560), Size = new Size(82, 26) };
			p.Controls.Add(b);
			return b;
		}

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
			SerialPort1 = new SerialPort(components) { PortName = "COM1", BaudRate = 9600 };
			tmrHeartBeat = new Timer(components) { Interval = 1000 };
			tDelay = new Timer(components) { Interval = 1000 };
			tUsageTimer = new Timer(components) { Interval = 3000 };
			tooltip1 = new ToolTip(components);

			mnuHartBeatEnb = new ToolStripMenuItem("&Heartbeat") { Name = "mnuHartBeatEnb" };
			mnuAbout = new ToolStripMenuItem("&About") { Name = "mnuAbout" };
			MenuStrip1 = new MenuStrip { Name = "MenuStrip1" };
			MenuStrip1.Items.Add(new ToolStripMenuItem("&Settings", null, mnuHartBeatEnb));
			MenuStrip1.Items.Add(new ToolStripMenuItem("&Help", null, mnuAbout));

			tsslblPic = new ToolStripStatusLabel { Name = "tsslblPic", Image = imgPortClosed };
			tsslblComStat = new ToolStripStatusLabel("Closed") { Name = "tsslblComStat" };
			tsslMDriveStat = new ToolStripStatusLabel(" MDrive status: N/A") { Name = "tsslMDriveStat" };
			tsslHartBeatInd = new ToolStripStatusLabel { Name = "tsslHartBeatInd" };
			ssbProgBar = new ToolStripProgressBar { Name = "ssbProgBar", Visible = false };
			lblDLstatus = new ToolStripStatusLabel("Status: Ready") { Name = "lblDLstatus" };
			StatusStrip1 = new StatusStrip { Name = "StatusStrip1" };
			StatusStrip1.Items.AddRange(new ToolStripItem[] { tsslblPic, tsslblComStat, tsslMDriveStat, tsslHartBeatInd, ssbProgBar, lblDLstatus });

			tabMain = new TabControl { Name = "tabMain", Location = new Point(5, 28), Size = new Size(990, 525) };
			tpSetup = new TabPage("Setup") { Name = "tpSetup" };
			tpParam = new TabPage("Parameters") { Name = "tpParam" };
			tpMotion = new TabPage("Motion") { Name = "tpMotion" };
			tpStatus = new TabPage("Status") { Name = "tpStatus" };
			tabMain.TabPages.AddRange(new[] { tpSetup, tpParam, tpMotion, tpStatus });
			TabAccuStep = new TabControl { Name = "TabAccuStep", Dock = DockStyle.Fill };
			tpBasic = new TabPage("Basic") { Name = "tpBasic" };
			tpDrive = new TabPage("Drive") { Name = "tpDrive" };
			tpEncoder = new TabPage("Encoder") { Name = "tpEncoder" };
			tpFactory = new TabPage("Factory") { Name = "tpFactory" };
			TabAccuStep.TabPages.AddRange(new[] { tpBasic, tpDrive, tpEncoder, tpFactory });
			tpParam.Controls.Add(TabAccuStep);
			TabMotion = new TabControl { Name = "TabMotion", Dock = DockStyle.Fill };
			tpProfile = new TabPage("Profile") { Name = "tpProfile" };
			tpInputs = new TabPage("Inputs") { Name = "tpInputs" };
			TabMotion.TabPages.AddRange(new[] { tpProfile, tpInputs });
			tpMotion.Controls.Add(TabMotion);

			// Setup
			fraViewMode = Frame(tpSetup, "fraViewMode", "View", 8, 8, 130, 65);
			radBasicMode = Rad(fraViewMode, "radBasicMode", "Basic", 0);
			radAdvancedMode = Rad(fraViewMode, "radAdvancedMode", "Advanced", 1);
			radAdvancedMode.Checked = true;
			fraAppSelect = Frame(tpSetup, "fraAppSelect", "Application (MM)", 150, 8, 420, 65);
			nupdnApp = new NumericUpDown { Name = "nupdnApp", Location = new Point(10, 25), Width = 50, Minimum = 1, Maximum = 4 };
			fraAppSelect.Controls.Add(nupdnApp);
			txtApp = Txt(fraAppSelect, "txtApp", new Point(70, 25), 240);
			txtApp.Text = modAccuStep.strAPPary[1];
			cmdLoadAp = new Button { Name = "cmdLoadAp", Text = "Load", Location = new Point(320, 23), Width = 80 };
			fraAppSelect.Controls.Add(cmdLoadAp);
			Row(tpSetup, 3, "EM", "Echo mode", out nupdnEM, out txtEM, 4);
			Row(tpSetup, 4, "BD", "Baud rate", out nupdnBD, out txtBD, 5, 1);
			Lbl(tpSetup, Cell(5), "Device name");
			txtDN = Txt(tpSetup, "txtDN", Cell(5) + new Size(100, 0), 80, false);
			txtFWVer = Display(tpSetup, 7, "txtFWVer", "Firmware");
			txtHWVer = Display(tpSetup, 8, "txtHWVer", "Hardware");
			txtBTver = Display(tpSetup, 9, "txtBTver", "Boot");
			fraPY = Frame(tpSetup, "fraPY", "Party mode", 300, 85, 130, 65);
			radPYdis = Rad(fraPY, "radPYdis", "Disabled", 0);
			radPYenb = Rad(fraPY, "radPYenb", "Enabled", 1);
			fraQD = Frame(tpSetup, "fraQD", "Queued replies", 440, 85, 130, 65);
			radQDdis = Rad(fraQD, "radQDdis", "Disabled", 0);
			radQDenb = Rad(fraQD, "radQDenb", "Enabled", 1);
			fraDG = Frame(tpSetup, "fraDG", "Diagnostics", 580, 85, 130, 65);
			radDGenb = Rad(fraDG, "radDGenb", "Enabled", 0);
			radDGdis = Rad(fraDG, "radDGdis", "Disabled", 1);
			fraContC = Frame(tpSetup, "fraContC", "Ctrl-C", 300, 160, 130, 85);
			radCntCdis = Rad(fraContC, "radCntCdis", "Disabled", 0);
			radCntCenb = Rad(fraContC, "radCntCenb", "Enabled", 1);
			radCntCaddy = Rad(fraContC, "radCntCaddy", "Address", 2);
			fraCheckSum = Frame(tpSetup, "fraCheckSum", "Checksum", 440, 160, 130, 85);
			radCKoff = Rad(fraCheckSum, "radCKoff", "Off", 0);
			radCK1 = Rad(fraCheckSum, "radCK1", "Mode 1", 1);
			radCK2 = Rad(fraCheckSum, "radCK2", "Mode 2", 2);
			fraES = Frame(tpSetup, "fraES", "Escape", 580, 160, 130, 105);
			radES0 = Rad(fraES, "radES0", "0", 0);
			radES1 = Rad(fraES, "radES1", "1", 1);
			radES2 = Rad(fraES, "radES2", "2", 2);
			radES3 = Rad(fraES, "radES3", "3", 3);

			// Parameters: basic twins
			Row(tpBasic, 0, "MSELb", "Microstep", out nupdnMSELb, out txtMSELb, 19);
			Row(tpBasic, 1, "HCb", "Hold current", out nupdnHCb, out txtHCb, 100);
			Row(tpBasic, 2, "RCb", "Run current", out nupdnRCb, out txtRCb, 100);
			Row(tpBasic, 3, "HTb", "Hold time", out nupdnHTb, out txtHTb, 65535);
			Row(tpBasic, 4, "CMb", "Clock mode", out nupdnCMb, out txtCMb, modAccuStep.strCMarray.Length - 1);
			Row(tpBasic, 5, "FMb", "Clock filter", out nupdnFMb, out txtFMb, modAccuStep.strFMarray.Length - 1);
			Row(tpBasic, 6, "EAb", "Encoder accel", out nupdnEAb, out txtEAb, 32767);
			Row(tpBasic, 7, "FEb", "Fault error", out nupdnFEb, out txtFEb, 32767);
			txtFWVerB = Display(tpBasic, 9, "txtFWVerB", "Firmware");
			txtHWVerB = Display(tpBasic, 10, "txtHWVerB", "Hardware");
			fraCIb = Frame(tpBasic, "fraCIb", "Clock inputs", 300, 8, 150, 65);
			chkCI1b = Chk(fraCIb, "chkCI1b", "Input 1", 10, 18);
			chkCI2b = Chk(fraCIb, "chkCI2b", "Input 2", 10, 38);

			// Parameters: drive
			Row(tpDrive, 0, "MSEL", "Microstep", out nupdnMSEL, out txtMSEL, 19);
			Row(tpDrive, 1, "HC", "Hold current", out nupdnHC, out txtHC, 100);
			Row(tpDrive, 2, "RC", "Run current", out nupdnRC, out txtRC, 100);
			Row(tpDrive, 3, "HT", "Hold time", out nupdnHT, out txtHT, 65535);
			fraTorque = Frame(tpDrive, "fraTorque", "Torque (TQ)", 8, 120, 280, 50);
			nupdnTQ = new NumericUpDown { Name = "nupdnTQ", Location = new Point(100, 20), Width = 80, Maximum = 100, Minimum = 1 };
			fraTorque.Controls.Add(nupdnTQ);
			txtTQ = Txt(fraTorque, "txtTQ", new Point(185, 20), 80);
			fraDE = Frame(tpDrive, "fraDE", "Drive Enable State", 300, 8, 250, 65);
			radDEenb = Rad(fraDE, "radDEenb", "Enabled", 0);
			radDEdis = Rad(fraDE, "radDEdis", "Disabled", 1);
			txtDE = Txt(fraDE, "txtDE", new Point(130, 25), 100);
			fraCI = Frame(tpDrive, "fraCI", "Clock inputs", 300, 80, 150, 65);
			chkCI1 = Chk(fraCI, "chkCI1", "Input 1", 10, 18);
			chkCI2 = Chk(fraCI, "chkCI2", "Input 2", 10, 38);
			chkCI1.AccessibleName = "chkCI1";
			chkCI2.AccessibleName = "chkCI2";
			chkCI1.Tag = "1";
			chkCI2.Tag = "2";
			fraIA = Frame(tpDrive, "fraIA", "Input (IA)", 460, 80, 120, 65);
			chkIA = Chk(fraIA, "chkIA", "Active high", 10, 25);
			fraAO = Frame(tpDrive, "fraAO", "Attn. output && LED2", 300, 155, 280, 110);
			for (int i = 0; i < 8; i++) Chk(fraAO, "chkAO" + i, "Bit " + i, 10 + 65 * (i % 4), 25 + 35 * (i / 4)).Enabled = false;

			// Parameters: encoder
			Row(tpEncoder, 0, "EA", "Encoder accel", out nupdnEA, out txtEA, 32767);
			Row(tpEncoder, 1, "FE", "Fault error", out nupdnFE, out txtFE, 32767);
			Row(tpEncoder, 2, "FM", "Clock filter", out nupdnFM, out txtFM, modAccuStep.strFMarray.Length - 1);
			Row(tpEncoder, 3, "CM", "Clock mode", out nupdnCM, out txtCM, modAccuStep.strCMarray.Length - 1);
			Row(tpEncoder, 4, "EL", "Encoder lines", out nupdnEL, out txtEL, modAccuStep.strELarray.Length - 1);
			Row(tpEncoder, 5, "AS", "Autostep", out nupdnAS, out txtAS, modAccuStep.strASarray.Length - 1);
			Row(tpEncoder, 6, "CA", "Clock input", out nupdnCA, out txtCA, modAccuStep.strCAarray.Length - 1);
			Row(tpEncoder, 7, "CA2", "Clock input 2", out nupdnCA2, out txtCA2, 32767);
			Row(tpEncoder, 8, "CC", "Clock current", out nupdnCC, out txtCC, 100);
			Row(tpEncoder, 9, "CB", "CB", out nupdnCB, out txtCB, 32767);

			// Parameters: factory
			fraENCft = Frame(tpFactory, "fraENCft", "Encoder lines", 8, 8, 150, 50);
			txtENClineFT = Txt(fraENCft, "txtENClineFT", new Point(10, 20), 120);
			fraPNft = Frame(tpFactory, "fraPNft", "Part number", 168, 8, 150, 50);
			txtPNft = Txt(fraPNft, "txtPNft", new Point(10, 20), 120);
			fraSNft = Frame(tpFactory, "fraSNft", "Serial number", 328, 8, 150, 50);
			txtSNft = Txt(fraSNft, "txtSNft", new Point(10, 20), 120);
			fraPWMft = Frame(tpFactory, "fraPWMft", "PWM", 8, 68, 470, 50);
			txtMSKft = Txt(fraPWMft, "txtMSKft", new Point(10, 20), 100);
			txtPERft = Txt(fraPWMft, "txtPERft", new Point(125, 20), 100);
			txtFRQft = Txt(fraPWMft, "txtFRQft", new Point(240, 20), 100);
			txtCTLft = Txt(fraPWMft, "txtCTLft", new Point(355, 20), 100);
			fraOptionSet = Frame(tpFactory, "fraOptionSet", "Options", 8, 128, 470, 50);
			txtOpt1 = Txt(fraOptionSet, "txtOpt1", new Point(10, 20), 100);
			txtOpt2 = Txt(fraOptionSet, "txtOpt2", new Point(125, 20), 100);
			txtOpt3 = Txt(fraOptionSet, "txtOpt3", new Point(240, 20), 100);

			// Motion
			Row(tpProfile, 0, "A", "Acceleration", out nupdnA, out txtA, 2000000000);
			Row(tpProfile, 1, "D", "Deceleration", out nupdnD, out txtD, 2000000000);
			Row(tpProfile, 2, "VI", "Initial velocity", out nupdnVI, out txtVI, 5000000);
			Row(tpProfile, 3, "VM", "Max velocity", out nupdnVM, out txtVM, 5000000);
			Row(tpProfile, 4, "MT", "Settling time", out nupdnMT, out txtMT, 65535);
			Row(tpProfile, 5, "VF", "VF", out nupdnVF, out txtVF, 32767);
			Row(tpProfile, 6, "LD", "LD", out nupdnLD, out txtLD, 1000000);
			Row(tpProfile, 7, "LG", "LG", out nupdnLG, out txtLG, 1000000);
			Row(tpProfile, 8, "MF", "MF", out nupdnMF, out txtMF, 1000000);
			Row(tpProfile, 9, "SS", "SS", out nupdnSS, out txtSS, 1000000);
			Row(tpProfile, 10, "LT", "LT", out nupdnLT, out txtLT, 65535);
			Row(tpProfile, 11, "MU", "Motor units", out nupdnMU, out txtMU, 1000000);
			chkMU = Chk(tpProfile, "chkMU", "Use MU", 300, 10 + 27 * 11);
			txtSL = Display(tpProfile, 12, "txtSL", "Slew (SL)");
			Row(tpInputs, 0, "ID", "ID", out nupdnID, out txtID, 32767);
			Row(tpInputs, 1, "DD", "DD", out nupdnDD, out txtDD, 32767);
			Row(tpInputs, 2, "SD", "SD", out nupdnSD, out txtSD, 32767);
			Row(tpInputs, 3, "SP", "SP", out nupdnSP, out txtSP, 32767);
			Row(tpInputs, 4, "WT", "WT", out nupdnWT, out txtWT, 32767);
			Row(tpInputs, 5, "AF", "AF", out nupdnAF, out txtAF, 32767);
			Row(tpInputs, 6, "AC", "AC", out nupdnAC, out txtAC, 32767);
			Row(tpInputs, 7, "AD", "AD", out nupdnAD, out txtAD, 32767);
			Row(tpInputs, 8, "AA", "AA", out nupdnAA, out txtAA, 32767);
			fraAM = Frame(tpInputs, "fraAM", "AM", 300, 8, 130, 105);
			radAM0 = Rad(fraAM, "radAM0", "0", 0);
			radAM1 = Rad(fraAM, "radAM1", "1", 1);
			radAM2 = Rad(fraAM, "radAM2", "2", 2);
			radAM3 = Rad(fraAM, "radAM3", "3", 3);

			// Status (read only)
			txtV = Display(tpStatus, 0, "txtV", "Velocity (V)");
			txtMV = Display(tpStatus, 1, "txtMV", "Moving (MV)");
			txtVC = Display(tpStatus, 2, "txtVC", "VC");
			txtLL = Display(tpStatus, 3, "txtLL", "LL");
			txtLR = Display(tpStatus, 4, "txtLR", "LR");
			txtST = Display(tpStatus, 5, "txtST", "Stall (ST)");
			txtT = Display(tpStatus, 6, "txtT", "Temperature (T)");
			txtAI = Display(tpStatus, 7, "txtAI", "AI");
			txtAV = Display(tpStatus, 8, "txtAV", "AV");
			txtBV = Display(tpStatus, 9, "txtBV", "BV");
			txtVT = Display(tpStatus, 10, "txtVT", "VT");
			txtER = Display(tpStatus, 11, "txtER", "Error (ER)");

			cmdRecall = Cmd(this, "cmdRecall", "&Recall", 0);
			cmdSet = Cmd(this, "cmdSet", "&Set", 1);
			cmdRestore = Cmd(this, "cmdRestore", "Res&tore", 2);
			cmdFindCom = Cmd(this, "cmdFindCom", "&Find Com", 3);
			cmdFDb = Cmd(this, "cmdFDb", "&Defaults", 4);
			cmdERreset = Cmd(this, "cmdERreset", "&Error reset", 5);
			cmdSL = Cmd(this, "cmdSL", "S&L", 6);
			cmdSC0 = Cmd(this, "cmdSC0", "SC&0", 7);
			cmdSC1 = Cmd(this, "cmdSC1", "SC&1", 8);
			cmdCF = Cmd(this, "cmdCF", "&CF", 9);
			chkPScan = Chk(this, "chkPScan", "Scan", 865, 564);
			lblDebug = Lbl(this, new Point(930, 566), "-");
			lblDebug.Name = "lblDebug";

			Controls.Add(tabMain);
			Controls.Add(MenuStrip1);
			Controls.Add(StatusStrip1);
			MainMenuStrip = MenuStrip1;
			Name = "frmMain";
			Text = "Drive Parameters";
			ClientSize = new Size(1000, 615);
			Icon = (Icon)resources.GetObject("$this.Icon");

			mnuAbout.Click += mnuAbout_Click;
			mnuHartBeatEnb.Click += mnuHartBeatEnb_Click;
			radBasicMode.CheckedChanged += radBasicMode_CheckedChanged;
			radAdvancedMode.CheckedChanged += radBasicMode_CheckedChanged;
			lblDebug.Click += zzzlblDebug_Click;
			nupdnApp.ValueChanged += nupdnApp_ValueChanged;
			tsslblComStat.Click += tsslblComStat_Click;
			tsslblPic.Click += tsslblComStat_Click;
			cmdRecall.Click += cmdRecall_Click;
			cmdRestore.Click += cmdRestore_Click;
			tmrHeartBeat.Tick += tmrHeartBeat_Tick;
			tDelay.Tick += tDelay_Tick;
			tUsageTimer.Tick += tUsageTimer_Tick;
			nupdnMSEL.ValueChanged += nupdnMSEL_ValueChanged;
			nupdnMSELb.ValueChanged += nupdnMSEL_ValueChanged;
			nupdnHC.ValueChanged += nupdnHC_ValueChanged;
			nupdnHCb.ValueChanged += nupdnHC_ValueChanged;
			nupdnRC.ValueChanged += nupdnRC_ValueChanged;
			nupdnRCb.ValueChanged += nupdnRC_ValueChanged;
			nupdnHT.ValueChanged += nupdnHT_ValueChanged;
			nupdnHTb.ValueChanged += nupdnHT_ValueChanged;
			nupdnCM.ValueChanged += nupdnCM_ValueChanged;
			nupdnCMb.ValueChanged += nupdnCM_ValueChanged;
			nupdnFM.ValueChanged += nupdnFM_ValueChanged;
			nupdnFMb.ValueChanged += nupdnFM_ValueChanged;
			nupdnEA.ValueChanged += nupdnEA_ValueChanged;
			nupdnEAb.ValueChanged += nupdnEA_ValueChanged;
			nupdnFE.ValueChanged += nupdnFE_ValueChanged;
			nupdnFEb.ValueChanged += nupdnFE_ValueChanged;
			chkCI1.CheckedChanged += chkCI1_CheckedChanged;
			chkCI2.CheckedChanged += chkCI1_CheckedChanged;
			chkCI1b.CheckedChanged += chkCI1_CheckedChanged;
			chkCI2b.CheckedChanged += chkCI1_CheckedChanged;
			nupdnAS.ValueChanged += nupdnAS_ValueChanged;
			nupdnEL.ValueChanged += nupdnEL_ValueChanged;
			nupdnCA.ValueChanged += nupdnCA_ValueChanged;
			nupdnCA2.ValueChanged += nupdnCA2_ValueChanged;
			nupdnCC.ValueChanged += nupdnCC_ValueChanged;
			// The boxes beside the table-valued up-downs show their values' text from the start: a read of an equal value raises no ValueChanged
			nupdnCM_ValueChanged(nupdnCM, System.EventArgs.Empty); nupdnFM_ValueChanged(nupdnFM, System.EventArgs.Empty);
			nupdnEA_ValueChanged(nupdnEA, System.EventArgs.Empty); nupdnAS_ValueChanged(nupdnAS, System.EventArgs.Empty);
			nupdnCA_ValueChanged(nupdnCA, System.EventArgs.Empty); nupdnCA2_ValueChanged(nupdnCA2, System.EventArgs.Empty); nupdnCC_ValueChanged(nupdnCC, System.EventArgs.Empty);
		}
	}
}
