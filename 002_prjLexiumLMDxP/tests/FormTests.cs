/*
 * Opens the main form and drives its controls directly to check twin controls, colours, tab sets
 * and the shared modAccuStep fields. Open shows the form because child controls report Visible as
 * false on a form that was never shown. Open is also used by DriveTests. modAccuStep is static, so
 * each test first sets the fields it relies on and resets flags it must not leave behind.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using prjLexiumLMDxP;
using Xunit;

namespace LMDxP.Tests
{
	public class FormTests
	{
		internal static frmMain Open()
		{
			var f = new frmMain();
			f.Show();
			return f;
		}

		/// <summary>
		/// Tab captions in display order.
		/// </summary>
		static string[] Tabs(TabControl tc) => tc.TabPages.Cast<TabPage>().Select(p => p.Text).ToArray();

		[Fact]
		public void OpensWithTabsAndShowsAbout()
		{
			using (var f = Open())
			using (var a = new Answer())
			{
				Assert.Equal(new[] { "Setup", "Parameters", "Status" }, Tabs(f.tabMain));
				f.mnuAbout.PerformClick();
				Assert.StartsWith("About ", a.Captions.Single());
			}
		}

		[Fact]
		public void BasicModeHidesAdvancedFramesAndLocksApplication()
		{
			using (var f = Open())
			{
				// Basic mode hides fraPY and disables the application selector, and Advanced mode
				// brings them back.
				f.radBasicMode.Checked = true;
				Assert.False(f.fraPY.Visible || f.nupdnApp.Enabled || f.txtApp.Enabled || f.cmdLoadAp.Enabled);
				f.radAdvancedMode.Checked = true;
				Assert.True(f.fraPY.Visible && f.nupdnApp.Enabled && f.txtApp.Enabled && f.cmdLoadAp.Enabled);
			}
		}

		[Fact]
		public void ApplicationSkipsAutostepWithoutEncoderAndRebuildsPages()
		{
			using (var f = Open())
			{
				// The flag has to be set here because static state carries over from earlier
				// tests.
				modAccuStep.blnHasENC = false;
				modAccuStep.iMM = 4;
				// Choosing 2 while the drive holds 4 colours the frame blue and adds the Motion
				// tab.
				f.nupdnApp.Value = 2;
				Assert.Equal(Color.Blue, f.fraAppSelect.ForeColor);
				Assert.Equal(new[] { "Setup", "Parameters", "Motion", "Status" }, Tabs(f.tabMain));
				// Without an encoder, 3 is skipped in the direction of travel: going up from 2
				// gives 4, and going down from 4 gives 2.
				f.nupdnApp.Value = 3;
				Assert.Equal(4, f.nupdnApp.Value);
				Assert.Equal(modAccuStep.strAPPary[4], f.txtApp.Text);
				Assert.Equal(Color.Black, f.txtApp.ForeColor);
				f.nupdnApp.Value = 3;
				Assert.Equal(2, f.nupdnApp.Value);
				// With an encoder, 3 is accepted and the AccuStep pages are rebuilt.
				modAccuStep.blnHasENC = true;
				f.nupdnApp.Value = 3;
				Assert.Equal(new[] { "Basic", "Drive", "Encoder" }, Tabs(f.TabAccuStep));
				Assert.Equal(3, modAccuStep.iApplicationIndex);
			}
		}

		[Fact]
		public void ParameterEditsFollowTwinsAndColourAgainstDrive()
		{
			using (var f = Open())
			{
				// The drive holds 500, so 400 copies to the twin control in blue, and going back
				// to 500 turns it black.
				modAccuStep.intHT = 500;
				f.nupdnHTb.Value = 400;
				Assert.Equal(400, f.nupdnHT.Value);
				Assert.Equal(Color.Blue, f.txtHT.ForeColor);
				f.nupdnHT.Value = 500;
				Assert.Equal(500, f.nupdnHTb.Value);
				Assert.Equal("500", f.txtHTb.Text);
				Assert.Equal(Color.Black, f.txtHTb.ForeColor);
				f.nupdnMSELb.Value = 19;
				Assert.Equal("256", f.txtMSEL.Text);
				// The drive holds 0, so checking CI2 sets iCInew to 2, ticks the twin box and
				// colours the other frame blue. Unchecking the twin undoes all three.
				modAccuStep.iCI = 0;
				f.chkCI2.Checked = true;
				Assert.True(f.chkCI2b.Checked);
				Assert.Equal(2, modAccuStep.iCInew);
				Assert.Equal(Color.Blue, f.fraCIb.ForeColor);
				f.chkCI2b.Checked = false;
				Assert.False(f.chkCI2.Checked);
				Assert.Equal(Color.Black, f.fraCI.ForeColor);
				f.nupdnEL.Value = 7;
				Assert.Equal("512", f.txtEL.Text);
				Assert.Equal(512, modAccuStep.iELnew);
				// While blnMDT is set, an AS value of 1 is pushed to 3. The flag is cleared
				// afterwards so later tests do not see it.
				modAccuStep.blnMDT = true;
				f.nupdnAS.Value = 1;
				Assert.Equal(3, f.nupdnAS.Value);
				modAccuStep.blnMDT = false;
			}
		}

		[Fact]
		public void RestoreShowsSavedFileOutOfTableInRed()
		{
			string file = Path.GetTempFileName();
			// EM 9 lies past the five entries of strEMarray, so it must show red, and MSEL 3 must
			// show "Error".
			File.WriteAllText(file, "<Drive><MM>2</MM><EM>9</EM><BD>19</BD><DN>A</DN><RC>33</RC><MSEL>3</MSEL><LD>10</LD><LG>20</LG><AO>5</AO><TQ>0</TQ></Drive>");
			using (var f = Open())
			{
				// The text is filled first so the test can see that restoring clears it.
				f.txtV.Text = f.txtFWVer.Text = "x";
				f.RestoreFile(file);
				Assert.Equal(2, f.nupdnApp.Value);
				Assert.Equal(Color.Red, f.txtEM.ForeColor);
				Assert.Equal("19200", f.txtBD.Text);
				Assert.Equal("A", f.txtDN.Text);
				Assert.Equal("33 %", f.txtRC.Text);
				Assert.Equal(Color.Black, f.txtRC.ForeColor);
				Assert.Equal("Error", f.txtMSEL.Text);
				Assert.Equal(20, f.nupdnLG.Value);
				// AO 5 is binary 101, so boxes one and three are checked and two and four are not.
				Assert.Equal(new[] { true, false, true, false }, f.fraAO.Controls.Cast<CheckBox>().Take(4).Select(c => c.Checked));
				Assert.Equal(1, f.nupdnTQ.Value);
				Assert.Equal("", f.txtV.Text + f.txtFWVer.Text);
				Assert.Equal("Status: Ready", f.lblDLstatus.Text);
				// Parameters missing from the file show the first entry of their table.
				Assert.Equal(new[] { "0 - Step/Direction", "0 - Step/Direction", "0 - 50 nS", "0 - 50 nS", "0", "0", "0 - Off", "0 - None", "0", "0 %" },
					new[] { f.txtCM.Text, f.txtCMb.Text, f.txtFM.Text, f.txtFMb.Text, f.txtEA.Text, f.txtEAb.Text, f.txtAS.Text, f.txtCA.Text, f.txtCA2.Text, f.txtCC.Text });
			}
			File.Delete(file);
		}

		[Fact]
		public void DebugLabelShowsApplicationAndUsageTimerHidesProgressBar()
		{
			using (var f = Open())
			{
				modAccuStep.iApplicationIndex = 3;
				// OnClick is protected, and Label has no PerformClick, so it is invoked by
				// reflection.
				typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f.lblDebug, new object[] { System.EventArgs.Empty });
				Assert.Equal("3", f.lblDebug.Text);
				f.ssbProgBar.Visible = true;
				// With blnHideProgBar set, the next tick of the 50 ms timer hides the bar.
				modAccuStep.blnHideProgBar = true;
				f.tUsageTimer.Interval = 50;
				f.tUsageTimer.Enabled = true;
				Assert.True(Answer.Wait(() => !f.ssbProgBar.Visible));
			}
		}
	}
}
