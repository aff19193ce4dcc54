using System;
using System.Diagnostics;
using System.Reflection;
using System.Collections;
using System.Windows.Forms;
using System.Text;
using DynaPlot.Text;

namespace DataSeries
{
	internal partial class AboutForm2 : Form
	{
		private System.Windows.Forms.PictureBox panelAbout;
		private System.Windows.Forms.Label lblVersionNumber;
		private System.Windows.Forms.Label lblText1;
		private System.Windows.Forms.Label lblText2;
		private System.Windows.Forms.Label lblText3;
		private System.Windows.Forms.Label lblText4;
		private System.Windows.Forms.Label lblText5;
		private System.Windows.Forms.Label lblText6;
		private System.Windows.Forms.Label lblMachineKey;
		private System.Windows.Forms.Label lblLicenseKey;
		private System.Windows.Forms.Label lblUserKey;
		private System.Windows.Forms.Label lblStatusMessage;
		private System.Windows.Forms.Button cobButton1;
		private string m_userKey;
		private string m_machineKey;
		private string m_licenseKey;
		private string m_statusMessage;
		private System.Windows.Forms.Button cobButton2;
		private System.Windows.Forms.Button cobButton3;
		private System.ComponentModel.Container components = null;

		private void InitializeComponent()
		{
		}

		internal AboutForm2()
		{
			InitializeComponent();
			lblVersionNumber.Text = this.lblVersionNumber.Text + Assembly.GetExecutingAssembly().GetName().Version.ToString();
			LicenseManager appData = new LicenseManager(DynaPlot.DynaPlot.ComponentId);
			if (appData.TryLoadLicense())
			{
				m_userKey = appData.UserKey;
				m_machineKey = appData.MachineKey;
				m_licenseKey = appData.LicenseKey;
				m_statusMessage = appData.GetStatusMessage();
				lblMachineKey.Text = m_machineKey;
				lblLicenseKey.Text = m_licenseKey;
				lblUserKey.Text = m_userKey;
				lblStatusMessage.Text = m_statusMessage;
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void cobOK_Click(object sender, System.EventArgs e)
		{
			Dispose();
		}
		private void OnClickLink(object sender, System.EventArgs e)
		{
			ProcessStartInfo startInfo = new ProcessStartInfo();
			startInfo.UseShellExecute = true;
			startInfo.FileName = "http://www.plotvendor.example/dynaplot_net/dynaplot_net.htm";
			Process.Start(startInfo);
		}
		private void OnClickNews(object sender, System.EventArgs e)
		{
			StringBuilder sb = new StringBuilder();
			sb.Append(TextShifter.ShiftCharacters("", 1342557259));
			sb.Append(TextShifter.ShiftCharacters("", 94311226));
			ProcessStartInfo startInfo = new ProcessStartInfo();
			startInfo.UseShellExecute = true;
			startInfo.FileName = sb.ToString();
			Process.Start(startInfo);
		}
	}

	internal class CurveCollection : CollectionBase
	{
		public AxisBinding this[int index]
		{
			get 
			{
				return (AxisBinding)List[index];
			}
			set 
			{
				List[index] = value;
			}
		}

		public void Add(AxisBinding value)
		{
			List.Add(value);
		}
	}
}
