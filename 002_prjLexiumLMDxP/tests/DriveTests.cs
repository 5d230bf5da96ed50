/*
 * Runs the main form against a drive process behind a pseudo-terminal. Each test instance starts
 * socat, which links a pty at a temp path and runs a Python script on its other side. The
 * constructor waits for that link to appear. OpenPort then points the form's serial port at it and
 * clicks the port label while an Answer closes any box. Tests send SIGSTOP to socat to make the
 * drive go silent. Dispose sends SIGCONT before SIGTERM so that a stopped process can still exit.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using prjLexiumLMDxP;
using Xunit;

namespace LMDxP.Tests
{
	// Jobs against the stand-in drive (stubs/mdrive.py through socat on a pty of its own); needs LD_PRELOAD=build/ptyshim.so
	public class DriveTests : IDisposable
	{
		readonly Process socat;
		/// <summary>
		/// Naming the link after the process id keeps test runs in separate processes from sharing
		/// one pty.
		/// </summary>
		readonly string port = Path.Combine(Path.GetTempPath(), "LMDxP-drive-" + Process.GetCurrentProcess().Id);

		public DriveTests()
		{
			// The base directory is the build output folder, so the script is found three levels
			// up from it.
			string drive = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../stubs/mdrive.py"));
			// raw and echo=0 pass bytes through unchanged and keep the pty from echoing the form's
			// own writes back.
			socat = Process.Start(new ProcessStartInfo("socat", "pty,link=" + port + ",raw,echo=0 EXEC:\"python3 " + drive + "\"") { UseShellExecute = false });
			// The wait's result is ignored, so a slow start only shows up later as a failure to
			// open the port.
			Answer.Wait(() => File.Exists(port));
		}

		void Signal(string sig) => Process.Start("kill", "-" + sig + " " + socat.Id).WaitForExit();

		public void Dispose()
		{
			// The heartbeat test calls Dispose itself, so the later call from xUnit returns here.
			if (socat.HasExited) return;
			// A process stopped by SIGSTOP keeps SIGTERM pending until it is continued, so CONT
			// must come first or WaitForExit would hang.
			Signal("CONT");
			Signal("TERM");
			socat.WaitForExit();
		}

		/// <summary>
		/// A form that is passed in is reused, so a test can try the closed port first.
		/// </summary>
		frmMain OpenPort(frmMain f = null)
		{
			f = f ?? FormTests.Open();
			f.SerialPort1.PortName = port;
			using (var a = new Answer())
			{
				// The label click toggles the port, and Empty proves that opening it raised no
				// box.
				f.tsslblComStat.PerformClick();
				Assert.Empty(a.Captions);
			}
			return f;
		}

		[Fact]
		public void PortLabelOpensAndClosesThePort()
		{
			using (var f = OpenPort())
			{
				Assert.True(f.SerialPort1.IsOpen);
				Assert.Equal(port + " 9600", f.tsslblComStat.Text);
				Assert.Equal(" MDrive status: Ready", f.tsslMDriveStat.Text);
				f.tsslblComStat.PerformClick();
				Assert.False(f.SerialPort1.IsOpen);
				Assert.Equal("Closed", f.tsslblComStat.Text);
				Assert.Equal(" MDrive status: Disconnected", f.tsslMDriveStat.Text);
			}
		}

		[Fact]
		public void RecallRefusesClosedPortThenReadsTheDrive()
		{
			using (var f = FormTests.Open())
			using (var a = new Answer())
			{
				// With the port still closed, Recall raises exactly one box, the communication
				// error.
				f.cmdRecall.PerformClick();
				Assert.Equal(new[] { "Communication Error" }, a.Captions);
				OpenPort(f);
				// Sets values in the drive with CR-terminated lines, then waits so they are
				// processed before Recall reads them back.
				f.SerialPort1.Write("RC=33\rVR=2.5\r");
				Thread.Sleep(300);
				f.cmdRecall.PerformClick();
				// Single proves the successful Recall added no box to the one from the first
				// click.
				Assert.Single(a.Captions);
				Assert.Equal("33 %", f.txtRC.Text);
				Assert.Equal(Color.Black, f.txtRC.ForeColor);
				Assert.Equal(256, modAccuStep.iMSEL);
				Assert.Equal("512", f.txtEL.Text);
				Assert.Equal("2.5", f.txtFWVerB.Text);
				Assert.Equal("25", f.txtT.Text);
				Assert.True(f.cmdSet.Enabled && f.cmdRecall.Enabled);
			}
		}

		[Fact]
		public void RecallTimesOutWhenTheDriveStopsAnswering()
		{
			using (var f = OpenPort())
			using (var a = new Answer(DialogResult.Cancel))
			{
				bool lockedDuringRead = false;
				// OnBox runs while the box is still open, so it samples the buttons while Recall
				// is waiting on the drive.
				a.OnBox = () => lockedDuringRead = !f.cmdSet.Enabled && !f.cmdRestore.Enabled;
				// Freezing socat leaves the port open but silent, so Recall has to time out.
				Signal("STOP");
				var t = DateTime.Now;
				f.cmdRecall.PerformClick();
				// Finishing within five seconds shows the read gives up on its own time-out.
				Assert.True(DateTime.Now - t < TimeSpan.FromSeconds(5));
				Assert.Equal(new[] { "Error -  Check power and communication cabling." }, a.Captions);
				Assert.True(lockedDuringRead);
				// After the box is cancelled the buttons are enabled again.
				Assert.True(f.cmdSet.Enabled);
			}
		}

		[Fact]
		public void HeartbeatShowsDriveStateUntilItStops()
		{
			using (var f = OpenPort())
			{
				using (var a = new Answer(DialogResult.Cancel))
				{
					// Cancelling the prompt leaves the heartbeat off and the menu unchecked.
					f.mnuHartBeatEnb.PerformClick();
					Assert.False(f.mnuHartBeatEnb.Checked);
				}
				using (var a = new Answer())
				{
					f.mnuHartBeatEnb.PerformClick();
					// Accepting turns the heartbeat on after a Caution box.
					Assert.Equal(new[] { "Caution" }, a.Captions);
				}
				f.SerialPort1.Write("XX\r");
				Thread.Sleep(300);
				// Clearing the label makes the wait pass only once the heartbeat writes it again.
				f.tsslMDriveStat.Text = "";
				Assert.True(Answer.Wait(() => f.tsslMDriveStat.Text == " MDrive status: Error 1"));
				// Ending socat in mid-test cuts the link, and the heartbeat then has to report
				// Disconnected.
				Dispose();
				Assert.True(Answer.Wait(() => f.tsslMDriveStat.Text == " MDrive status: Disconnected"));
				// A third click turns the heartbeat off and clears both the flag and the check
				// mark.
				f.mnuHartBeatEnb.PerformClick();
				Assert.False(modAccuStep.blnHeartBeat || f.mnuHartBeatEnb.Checked);
			}
		}
	}
}
