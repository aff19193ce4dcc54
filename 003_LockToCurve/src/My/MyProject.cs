namespace LockToCurve.My
{
	/// <summary>
	/// The part of the My namespace this program calls: Main runs My.MyProject.Forms.Form1, the
	/// form's default instance.
	/// </summary>
	internal static class MyProject
	{
		internal static class Forms
		{
			private static global::LockToCurve.Form1 m_Form1;

			internal static global::LockToCurve.Form1 Form1
			{
				get
				{
					if (m_Form1 == null || m_Form1.IsDisposed)
						m_Form1 = new global::LockToCurve.Form1();
					return m_Form1;
				}
			}
		}
	}
}
