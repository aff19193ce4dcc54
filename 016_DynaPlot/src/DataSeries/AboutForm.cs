/*
 * A fixed-size dialog that shows a caller-supplied message in a bordered label below an image
 * loaded from the form's resources. SetMessage can replace the text after construction. The OK
 * button disposes the form, and the order button opens a web page through Help.ShowHelp.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace DataSeries
{
	internal class AboutForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.PictureBox staticImage;
    private System.Windows.Forms.Label prompt;
    private System.Windows.Forms.Button okButton;
    private System.Windows.Forms.Button orderButton;
		private System.ComponentModel.Container components = null;

		internal AboutForm(string message)
		{
			InitializeComponent();
      SetMessage(message);
		}
    
    internal void SetMessage(string message)
		{
      // Prompt
			this.prompt.Text = message;
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null) 
        {
					components.Dispose();
        }
			}
			base.Dispose(disposing);
		}

			#region Windows Form Designer generated code


		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(AboutForm));
			this.staticImage = new System.Windows.Forms.PictureBox();
			this.prompt = new System.Windows.Forms.Label();
			this.okButton = new System.Windows.Forms.Button();
			orderButton = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// okbutton
			// 
			this.okButton.Location = new System.Drawing.Point(392, 216);
			this.okButton.Name = "xb115ebd03641a474";
			this.okButton.Size = new System.Drawing.Size(64, 24);
			this.okButton.TabIndex = 3;
			this.okButton.Text = "OK";
			this.okButton.Click += new System.EventHandler(this.OkButton_Click);
      // 
      // button1
      // 
      orderButton.Location = new System.Drawing.Point(24, 216);
      orderButton.Name = "button1";
      orderButton.Size = new System.Drawing.Size(96, 24);
      orderButton.TabIndex = 4;
      orderButton.Text = "Order License";
			orderButton.Click += new EventHandler(OrderButton_Click);

			// 
			// staticimage
			// 
			this.staticImage.Image = ((System.Drawing.Bitmap)(resources.GetObject("staticimage.Image")));
			this.staticImage.Location = new System.Drawing.Point(200, 24);
			this.staticImage.Name = "xd33e8729d80e99f9";
			this.staticImage.Size = new System.Drawing.Size(40, 32);
			this.staticImage.TabIndex = 1;
			this.staticImage.TabStop = false;
			// 
			// prompt
			// 
			this.prompt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.prompt.Location = new System.Drawing.Point(16, 80);
			this.prompt.Name = "xf5622c25220a6c23";
			this.prompt.Size = new System.Drawing.Size(456, 96);
			this.prompt.TabIndex = 2;
			// 
			// PictureForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(488, 261);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																			 orderButton,
																			this.okButton,
																			 this.prompt,
																			 this.staticImage});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Name = "PictureForm";
			this.Text = "DynaPlot.NET";
			this.ResumeLayout(false);

		}
		#endregion

		private void OkButton_Click(object sender, System.EventArgs e)
		{
			// Disposing the form, rather than closing it, releases it and its controls at once, so
			// it cannot be shown again afterwards.
			this.Dispose();
		}

    private void OrderButton_Click(object sender, System.EventArgs e)
    {
			Help.ShowHelp(this,"http://www.plotvendor.example/dynaplot_net/order.htm",HelpNavigator.Topic,0);
    }
	}
}
