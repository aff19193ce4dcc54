/*
 * Defines an About dialog showing the assembly version and, when the licence record for
 * DynaPlot.ComponentId loads, its user, machine and licence keys and status. Its buttons close the
 * form or open web addresses through the shell. Also defines a typed list of AxisBinding built on
 * CollectionBase.
 */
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
			this.panelAbout = new System.Windows.Forms.PictureBox();
			this.lblVersionNumber = new System.Windows.Forms.Label();
			this.lblText1 = new System.Windows.Forms.Label();
			this.lblText2 = new System.Windows.Forms.Label();
			this.lblText3 = new System.Windows.Forms.Label();
			this.lblText4 = new System.Windows.Forms.Label();
			this.lblText5 = new System.Windows.Forms.Label();
			this.lblText6 = new System.Windows.Forms.Label();
			this.lblMachineKey = new System.Windows.Forms.Label();
			this.lblLicenseKey = new System.Windows.Forms.Label();
			this.lblUserKey = new System.Windows.Forms.Label();
			this.lblStatusMessage = new System.Windows.Forms.Label();
			this.cobButton1 = new System.Windows.Forms.Button();
			this.cobButton2 = new System.Windows.Forms.Button();
			this.cobButton3 = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.panelAbout)).BeginInit();
			this.SuspendLayout();
			// 
			// panelAbout
			// 
			this.panelAbout.Location = new System.Drawing.Point(16, 16);
			this.panelAbout.Name = "panelAbout";
			this.panelAbout.Size = new System.Drawing.Size(40, 32);
			this.panelAbout.TabIndex = 0;
			this.panelAbout.TabStop = false;
			// 
			// lblText1
			// 
			this.lblText1.Location = new System.Drawing.Point(72, 16);
			this.lblText1.Name = "lblText1";
			this.lblText1.Size = new System.Drawing.Size(300, 16);
			this.lblText1.TabIndex = 1;
			this.lblText1.Text = "Chart control for Windows Forms";
			// 
			// lblVersionNumber
			// 
			this.lblVersionNumber.Location = new System.Drawing.Point(72, 36);
			this.lblVersionNumber.Name = "lblVersionNumber";
			this.lblVersionNumber.Size = new System.Drawing.Size(300, 16);
			this.lblVersionNumber.TabIndex = 2;
			this.lblVersionNumber.Text = "Version ";
			// 
			// lblText6
			// 
			this.lblText6.Location = new System.Drawing.Point(16, 72);
			this.lblText6.Name = "lblText6";
			this.lblText6.Size = new System.Drawing.Size(300, 16);
			this.lblText6.TabIndex = 3;
			this.lblText6.Text = "Licence";
			// 
			// lblText2
			// 
			this.lblText2.Location = new System.Drawing.Point(16, 96);
			this.lblText2.Name = "lblText2";
			this.lblText2.Size = new System.Drawing.Size(96, 16);
			this.lblText2.TabIndex = 4;
			this.lblText2.Text = "Machine key";
			// 
			// lblMachineKey
			// 
			this.lblMachineKey.Location = new System.Drawing.Point(120, 96);
			this.lblMachineKey.Name = "lblMachineKey";
			this.lblMachineKey.Size = new System.Drawing.Size(264, 16);
			this.lblMachineKey.TabIndex = 5;
			// 
			// lblText3
			// 
			this.lblText3.Location = new System.Drawing.Point(16, 120);
			this.lblText3.Name = "lblText3";
			this.lblText3.Size = new System.Drawing.Size(96, 16);
			this.lblText3.TabIndex = 6;
			this.lblText3.Text = "Licence key";
			// 
			// lblLicenseKey
			// 
			this.lblLicenseKey.Location = new System.Drawing.Point(120, 120);
			this.lblLicenseKey.Name = "lblLicenseKey";
			this.lblLicenseKey.Size = new System.Drawing.Size(264, 16);
			this.lblLicenseKey.TabIndex = 7;
			// 
			// lblText4
			// 
			this.lblText4.Location = new System.Drawing.Point(16, 144);
			this.lblText4.Name = "lblText4";
			this.lblText4.Size = new System.Drawing.Size(96, 16);
			this.lblText4.TabIndex = 8;
			this.lblText4.Text = "User key";
			// 
			// lblUserKey
			// 
			this.lblUserKey.Location = new System.Drawing.Point(120, 144);
			this.lblUserKey.Name = "lblUserKey";
			this.lblUserKey.Size = new System.Drawing.Size(264, 16);
			this.lblUserKey.TabIndex = 9;
			// 
			// lblText5
			// 
			this.lblText5.Location = new System.Drawing.Point(16, 168);
			this.lblText5.Name = "lblText5";
			this.lblText5.Size = new System.Drawing.Size(96, 16);
			this.lblText5.TabIndex = 10;
			this.lblText5.Text = "Status";
			// 
			// lblStatusMessage
			// 
			this.lblStatusMessage.Location = new System.Drawing.Point(120, 168);
			this.lblStatusMessage.Name = "lblStatusMessage";
			this.lblStatusMessage.Size = new System.Drawing.Size(264, 16);
			this.lblStatusMessage.TabIndex = 11;
			// 
			// cobButton1
			// 
			this.cobButton1.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.cobButton1.Location = new System.Drawing.Point(296, 224);
			this.cobButton1.Name = "cobButton1";
			this.cobButton1.Size = new System.Drawing.Size(88, 24);
			this.cobButton1.TabIndex = 12;
			this.cobButton1.Text = "OK";
			this.cobButton1.Click += new System.EventHandler(this.cobOK_Click);
			// 
			// cobButton2
			// 
			this.cobButton2.Location = new System.Drawing.Point(16, 224);
			this.cobButton2.Name = "cobButton2";
			this.cobButton2.Size = new System.Drawing.Size(88, 24);
			this.cobButton2.TabIndex = 13;
			this.cobButton2.Text = "Web site";
			this.cobButton2.Click += new System.EventHandler(this.OnClickLink);
			// 
			// cobButton3
			// 
			this.cobButton3.Location = new System.Drawing.Point(112, 224);
			this.cobButton3.Name = "cobButton3";
			this.cobButton3.Size = new System.Drawing.Size(88, 24);
			this.cobButton3.TabIndex = 14;
			this.cobButton3.Text = "News";
			this.cobButton3.Click += new System.EventHandler(this.OnClickNews);
			// 
			// AboutForm2
			// 
			this.AcceptButton = this.cobButton1;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(400, 264);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
				this.panelAbout,
				this.lblVersionNumber,
				this.lblText1,
				this.lblText2,
				this.lblText3,
				this.lblText4,
				this.lblText5,
				this.lblText6,
				this.lblMachineKey,
				this.lblLicenseKey,
				this.lblUserKey,
				this.lblStatusMessage,
				this.cobButton1,
				this.cobButton2,
				this.cobButton3});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "AboutForm2";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "About";
			((System.ComponentModel.ISupportInitialize)(this.panelAbout)).EndInit();
			this.ResumeLayout(false);
		}

		internal AboutForm2()
		{
			InitializeComponent();
			// Appends the running assembly's version to the designer text "Version ".
			lblVersionNumber.Text = this.lblVersionNumber.Text + Assembly.GetExecutingAssembly().GetName().Version.ToString();
			LicenseManager appData = new LicenseManager(DynaPlot.DynaPlot.ComponentId);
			// If the record cannot be loaded, the key and status labels keep their empty designer
			// text.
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

		/// <summary>
		/// The OK button also carries DialogResult.OK; this handler disposes the form outright.
		/// </summary>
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
			// The address is joined from two strings, and nothing is launched when both are empty.
			StringBuilder sb = new StringBuilder();
			sb.Append(TextShifter.ShiftCharacters("", 1342557259));
			sb.Append(TextShifter.ShiftCharacters("", 94311226));
			if (sb.Length == 0)
			{
				return;
			}
			ProcessStartInfo startInfo = new ProcessStartInfo();
			startInfo.UseShellExecute = true;
			startInfo.FileName = sb.ToString();
			Process.Start(startInfo);
		}
	}

	/// <summary>
	/// CollectionBase stores plain objects, so the indexer casts on read; an item of another type
	/// added through the IList interface would throw InvalidCastException there.
	/// </summary>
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
