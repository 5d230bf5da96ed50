/*
 * Starts the program with visual styles and runs frmMain as the main window.
 */
using System;
using System.Windows.Forms;

namespace prjLexiumLMDxP
{
	static class Program
	{
		[STAThread]
		static void Main()
		{
			Application.EnableVisualStyles();
			Application.Run(new frmMain());
		}
	}
}
