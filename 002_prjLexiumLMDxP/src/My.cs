namespace prjLexiumLMDxP.My
{
	/// <summary>Default form instances, as Visual Basic's My.Forms gives them.</summary>
	static class MyProject
	{
		internal static class Forms
		{
			static frmAbout m_frmAbout;

			internal static frmAbout frmAbout
			{
				get
				{
					if (m_frmAbout == null || m_frmAbout.IsDisposed) m_frmAbout = new frmAbout();
					return m_frmAbout;
				}
			}
		}
	}
}
