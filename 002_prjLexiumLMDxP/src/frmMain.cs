using System;
using System.ComponentModel;
using System.Configuration;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;
using Microsoft.VisualBasic;

namespace prjLexiumLMDxP
{
	public partial class frmMain
	{
		// Status bar images (blank placeholders in frmMain.resx)
		static readonly ComponentResourceManager res = new ComponentResourceManager(typeof(frmMain));
		static readonly Image imgPortClosed = (Image)res.GetObject("imgPortClosed"), imgPortOpen = (Image)res.GetObject("imgPortOpen");
		static readonly Image imgBlankLED = (Image)res.GetObject("imgBlankLED"), imgLEDgreen = (Image)res.GetObject("imgLEDgreen"), imgLEDred = (Image)res.GetObject("imgLEDred");

		// Mnemonics read from the drive or a parameter file into the stored values, and the drive's read-only values
		const string strParams = "MM EM BD DN PY QD CE CK DG ES RC HC HT MSEL DE A D MT VI VM SL VF FE FM CM CI ID DD SD EA IA AO SP WT AS EL CB LD LG MU MF TQ SS LT AF AC AD AA AM";
		const string strReadOnly = "V MV VC LL LR ST T AI AV BV VT ER";

		public frmMain()
		{
			InitializeComponent();
			SetPARAview(1, 1);
		}

		/// <summary>Shows the parameter pages of application mode app (1 = MDM, 2 = MDO, 3 = MDT, 4 = MDV).</summary>
		internal void SetPARAview(short app, int intView)
		{
			Pages(tabMain, tpSetup, tpParam, app > 1 ? tpMotion : null, tpStatus);
			Pages(TabAccuStep, tpBasic, tpDrive, app == 3 ? tpEncoder : null, modAccuStep.blnFactory ? tpFactory : null);
		}

		static void Pages(TabControl tc, params TabPage[] pages)
		{
			tc.TabPages.Clear();
			foreach (TabPage p in pages) if (p != null) tc.TabPages.Add(p);
		}

		/// <summary>Shows the advanced frames in the advanced view, hides them in the basic view.</summary>
		internal void SetViewFrames(ref bool blnAdvanced)
		{
			foreach (Control c in new Control[] { fraPY, fraQD, fraDG, fraContC, fraCheckSum, fraES, fraAO, fraAM }) c.Visible = blnAdvanced;
		}

		/// <summary>Index of microstep resolution ms in iMSELarray, the table length when it is not there.</summary>
		internal int MSELlookUPtbl(short ms)
		{
			int i = 0;
			while (i < modAccuStep.iMSELarray.Length && modAccuStep.iMSELarray[i] != ms) i++;
			return i;
		}

		/// <summary>Index of encoder lines el in strELarray, the table length when it is not there.</summary>
		internal int EncLookUPtble(short el)
		{
			int i = 0;
			while (i < modAccuStep.strELarray.Length && modAccuStep.strELarray[i].Split(' ')[0] != el.ToString()) i++;
			return i;
		}

		/// <summary>Ticks the bit boxes of fraAO from the attention output mask ao.</summary>
		internal void BuildAttnOut(int ao)
		{
			for (int i = 0; i < fraAO.Controls.Count; i++) ((CheckBox)fraAO.Controls[i]).Checked = ((ao >> i) & 1) != 0;
		}

		private void cmdRestore_Click(object sender, EventArgs e)
		{
			try
			{
				using (var dlg = new OpenFileDialog { Filter = "Parameter files (*.xml)|*.xml|All files (*.*)|*.*" })
					if (dlg.ShowDialog(this) == DialogResult.OK) RestoreFile(dlg.FileName);
			}
			catch (Exception ex)
			{
				Interaction.MsgBox(ex.ToString(), MsgBoxStyle.OkOnly, null);
			}
		}

		/// <summary>Reads a saved parameter set, one element per mnemonic (&lt;Drive&gt;&lt;MM&gt;2&lt;/MM&gt;…), into the stored values and shows it.</summary>
		internal void RestoreFile(string strFile)
		{
			var doc = new XmlDocument();
			doc.Load(strFile);
			foreach (XmlNode n in doc.DocumentElement.ChildNodes) if (n is XmlElement) SetPrev(n.Name, n.InnerText);
			Recall_ReadXML();
		}

		/// <summary>Stores value v of mnemonic m in its stored value (iXXprev, intXXprev, u16XXprev or strXXprev).</summary>
		static void SetPrev(string m, string v)
		{
			foreach (string p in new[] { "i", "int", "u16", "str" })
			{
				var f = typeof(modAccuStep).GetField(p + m + "prev");
				if (f != null) f.SetValue(null, Convert.ChangeType(v.Trim(), f.FieldType));
			}
		}

		/// <summary>Opens SerialPort1 on the port of the ComPort setting and shows it with the drive's status.</summary>
		internal void SetCommSettings()
		{
			SerialPort1.PortName = ConfigurationManager.AppSettings["ComPort"] ?? SerialPort1.PortName;
			SerialPort1.Open();
			tsslblComStat.Text = SerialPort1.PortName + " " + SerialPort1.BaudRate;
			tsslblPic.Image = imgPortOpen;
			HeartBeatPulse();
			tsslMDriveStat.Text = " MDrive status: " + modAccuStep.strMDriveStat;
		}

		/// <summary>One short query (the drive's error code): status and LED from the answer, "Disconnected" when none comes.</summary>
		internal void HeartBeatPulse()
		{
			string er = DriveQuery("PR ER");
			modAccuStep.strMDriveStat = er == null ? "Disconnected" : er == "0" ? "Ready" : "Error " + er;
			if (mnuHartBeatEnb.Checked) tsslHartBeatInd.Image = er == null ? imgBlankLED : er == "0" ? imgLEDgreen : imgLEDred;
		}

		/// <summary>Reads every parameter from the drive into the drive and stored values and the controls, then its read-only values and versions.</summary>
		internal void Recall()
		{
			string[] mn = strParams.Split(' ');
			ssbProgBar.Maximum = mn.Length;
			ssbProgBar.Value = 0;
			ssbProgBar.Visible = true;
			lblDLstatus.Text = "Status: Reading";
			try
			{
				foreach (string m in mn)
				{
					SetPrev(m, ReadMnemonic(m));
					ssbProgBar.Value++;
				}
				Recall_ReadXML();
				foreach (string m in strReadOnly.Split(' ')) tpStatus.Controls["txt" + m].Text = ReadMnemonic(m);
				txtFWVer.Text = txtFWVerB.Text = ReadMnemonic("VR");
				txtHWVer.Text = txtHWVerB.Text = ReadMnemonic("HV");
				txtBTver.Text = ReadMnemonic("BT");
				int er = (int)Conversion.Val(txtER.Text);
				if (er < modAccuStep.strErrCodearray.Length) tooltip1.SetToolTip(txtER, modAccuStep.strErrCodearray[er]);
			}
			catch (Exception ex)
			{
				modAccuStep.intPress = (short)Interaction.MsgBox("Read mnemonic error.\r\nClick 'OK' below for info or 'Cancel' to exit.", MsgBoxStyle.Critical | MsgBoxStyle.OkCancel, "Error -  Check power and communication cabling.");
				if (modAccuStep.intPress == 1) Interaction.MsgBox("        Error Details           \r\n\r\n" + ex.ToString(), MsgBoxStyle.Information, "Info");
				lblDLstatus.Text = "Status: Ready";
				modAccuStep.blnHideProgBar = true;
				tUsageTimer.Enabled = true;
			}
		}

		string ReadMnemonic(string m) => DriveQuery("PR " + m) ?? throw new System.IO.IOException("PR " + m + ": no answer");

		/// <summary>
		/// Sends one command line and polls for the reply (Mono raises no DataReceived) until the prompt or the tDelay time-out.
		/// The drive echoes the line, then answers CR LF value CR LF and the prompt "&gt;", or "?". Returns the value, null for none or "?".
		/// </summary>
		string DriveQuery(string cmd)
		{
			string s = "";
			try
			{
				SerialPort1.DiscardInBuffer();
				SerialPort1.Write(cmd + "\r");
				modAccuStep.iTimed_Out = 0;
				tDelay.Enabled = true;
				while (modAccuStep.iTimed_Out != -1 && !s.EndsWith("\n>") && !s.EndsWith("\n?"))
				{
					Application.DoEvents();
					System.Threading.Thread.Sleep(2);
					if (SerialPort1.BytesToRead > 0) s += SerialPort1.ReadExisting();	// Mono's ReadExisting waits when nothing came
				}
			}
			catch (Exception)
			{
				s = "";
			}
			tDelay.Enabled = false;
			string[] lines = s.Split('\n');
			return s.EndsWith("\n>") && lines.Length > 2 ? lines[1].TrimEnd('\r') : null;
		}
	}
}
