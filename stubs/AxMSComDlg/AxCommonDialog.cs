// Stand-in for the ActiveX common-dialog wrapper (AxMSComDlg.AxCommonDialog, the interop of the
// common dialog control), which cannot be had. It holds only the members that 021_Styles uses:
// the designer's settings (the OCX state is taken and ignored) and Color with ShowColor, which
// hands on to Windows Forms' ColorDialog. Like the ActiveX control, it shows nothing on the form.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AxMSComDlg
{
	public class AxCommonDialog : Control, ISupportInitialize
	{
		public AxCommonDialog()
		{
			Visible = false;
		}

		public AxHost.State OcxState { get; set; }

		public Color Color { get; set; }

		/// <summary>
		/// Shows the colour dialog on the current Color; OK takes the chosen colour.
		/// </summary>
		public void ShowColor()
		{
			using (ColorDialog dialog = new ColorDialog())
			{
				dialog.Color = Color;
				if (dialog.ShowDialog() == DialogResult.OK)
					Color = dialog.Color;
			}
		}

		public void BeginInit() { }

		public void EndInit() { }
	}
}
