using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace LMDxP.Tests
{
	// Answers the modal boxes a job opens: keeps each caption and closes the box with the given result
	sealed class Answer : IDisposable
	{
		public readonly List<string> Captions = new List<string>();
		public Action OnBox = () => { };
		readonly Timer t = new Timer { Interval = 100 };

		public Answer(DialogResult r = DialogResult.OK)
		{
			t.Tick += (s, e) =>
			{
				foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal && f.DialogResult == DialogResult.None).ToList())
				{
					Captions.Add(f.Text);
					OnBox();
					f.DialogResult = r;
				}
			};
			t.Start();
		}

		public void Dispose() => t.Dispose();

		// Runs the message loop until done() holds or the time is up
		public static bool Wait(Func<bool> done, int ms = 3000)
		{
			var end = DateTime.Now.AddMilliseconds(ms);
			while (!done() && DateTime.Now < end)
			{
				Application.DoEvents();
				System.Threading.Thread.Sleep(10);
			}
			return done();
		}
	}
}
