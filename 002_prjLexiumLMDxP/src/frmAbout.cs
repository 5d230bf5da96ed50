/*
 * Builds a small fixed-size About dialog in code. It shows the product name and version from
 * Application, with an OK button that closes it.
 */
using System.Drawing;
using System.Windows.Forms;

namespace prjLexiumLMDxP
{
	/// <summary>About box: program name and version.</summary>
	public class frmAbout : Form
	{
		public frmAbout()
		{
			// DialogResult.OK makes the button close a dialog opened with ShowDialog, and
			// AcceptButton below lets Enter do the same.
			var cmdOK = new Button { Name = "cmdOK", Text = "OK", DialogResult = DialogResult.OK, Location = new Point(190, 90) };
			Controls.Add(new Label { Name = "lblProduct", Text = Application.ProductName + "\r\nVersion " + Application.ProductVersion + "\r\n\r\nStepper-motor drive parameters", Location = new Point(15, 15), AutoSize = true });
			Controls.Add(cmdOK);
			AcceptButton = cmdOK;
			Name = "frmAbout";
			Text = "About " + Application.ProductName;
			FormBorderStyle = FormBorderStyle.FixedDialog;
			MaximizeBox = MinimizeBox = false;
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new Size(280, 125);
		}
	}
}
