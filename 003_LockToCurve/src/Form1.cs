/*
 * Windows Forms demo that plots three sine curves in a DynaPlot chart and ties the chart cursor to
 * a curve number and point index shown in two text boxes. Typing in a box sets the plot's
 * LockCurve or LockIndex. The NeedCursorText handler writes the active cursor's curve and index
 * back into those boxes. A flag stays set from the constructor to the end of Load, and while it is
 * set the text and resize handlers do nothing. On resize the plot fills the client area below the
 * help button row.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using DynaPlot;
using Label = System.Windows.Forms.Label;

namespace LockToCurve
{
	internal class Form1 : System.Windows.Forms.Form
	{
		/// <summary>
		/// True from the constructor until the end of Form1_Load. While true, the TextChanged and
		/// Resize handlers return at once, because the designer code raises those events before any
		/// curves exist.
		/// </summary>
		private bool m_bIsInitialising;
		private System.ComponentModel.IContainer components;
		public System.Windows.Forms.ToolTip ToolTip1;
		private TextBox _CurveText;
		
		private TextBox _IndexText;
		private Button _HelpButton_Renamed;
		private Label _Label1;
		private Label _Label2;
		private DynaPlot.DynaPlot _DynaPlot1;
		private const string HTMLHelpFile = @"..\..\..\dynaplotdemohelp\dynaplotdemohelp.chm";
		private const string HTMLTopicID = "204";
		/// <summary>
		/// Gets a weak reference to each Form1 built; the shown code only adds to it.
		/// </summary>
		private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		
		[STAThread()]
		public static void Main()
		{
			Application.Run(LockToCurve.My.MyProject.Forms.Form1);
		}
		
		public Form1() : base()
		{
			Load += Form1_Load;
			Resize += Form1_Resize;
			__ENCList.Add(new WeakReference(this));
			// Must be set before InitializeComponent, since assigning Text and ClientSize there
			// raises TextChanged and Resize.
			m_bIsInitialising = true;
			InitializeComponent();
		}
		
		//Form overrides dispose to clean up the component list.
		protected override void Dispose(bool Disposing)
		{
			if (Disposing)
			{
				if (!(components == null))
				{
					components.Dispose();
				}
			}
			base.Dispose(Disposing);
		}
		
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		public virtual TextBox CurveText
		{
			get
			{
				return _CurveText;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Replacing the box moves the TextChanged subscription to the new box, so only the
				// current box drives LockCurve; assigning null just detaches.
				if (_CurveText != null)
				{
					_CurveText.TextChanged -= CurveText_TextChanged;
				}
				_CurveText = value;
				if (_CurveText != null)
				{
					_CurveText.TextChanged += CurveText_TextChanged;
				}
			}
		}
		public virtual TextBox IndexText
		{
			get
			{
				return _IndexText;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_IndexText != null)
				{
					_IndexText.TextChanged -= IndexText_TextChanged;
				}
				_IndexText = value;
				if (_IndexText != null)
				{
					_IndexText.TextChanged += IndexText_TextChanged;
				}
			}
		}
		public virtual Button HelpButton_Renamed
		{
			get
			{
				return _HelpButton_Renamed;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_HelpButton_Renamed != null)
				{
					_HelpButton_Renamed.Click -= HelpButton_Renamed_Click;
				}
				_HelpButton_Renamed = value;
				if (_HelpButton_Renamed != null)
				{
					_HelpButton_Renamed.Click += HelpButton_Renamed_Click;
				}
			}
		}
		public virtual Label Label1
		{
			get
			{
				return _Label1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Label1 = value;
			}
		}
		public virtual Label Label2
		{
			get
			{
				return _Label2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_Label2 = value;
			}
		}
		internal virtual DynaPlot.DynaPlot DynaPlot1
		{
			get
			{
				return _DynaPlot1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				if (_DynaPlot1 != null)
				{
					_DynaPlot1.NeedCursorText -= DynaPlot1_NeedCursorText;
				}
				_DynaPlot1 = value;
				if (_DynaPlot1 != null)
				{
					_DynaPlot1.NeedCursorText += DynaPlot1_NeedCursorText;
				}
			}
		}
		
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.ToolTip1 = new System.Windows.Forms.ToolTip(this.components);
			this.CurveText = new System.Windows.Forms.TextBox();
			this.IndexText = new System.Windows.Forms.TextBox();
			this.HelpButton_Renamed = new System.Windows.Forms.Button();
			this.Label1 = new System.Windows.Forms.Label();
			this.Label2 = new System.Windows.Forms.Label();
			this.DynaPlot1 = new DynaPlot.DynaPlot();
			this.SuspendLayout();
			// 
			// CurveText
			// 
			this.CurveText.AcceptsReturn = true;
			this.CurveText.AutoSize = false;
			this.CurveText.BackColor = System.Drawing.SystemColors.Window;
			this.CurveText.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.CurveText.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.CurveText.ForeColor = System.Drawing.SystemColors.WindowText;
			this.CurveText.Location = new System.Drawing.Point(48, 11);
			this.CurveText.MaxLength = 0;
			this.CurveText.Name = "CurveText";
			this.CurveText.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.CurveText.Size = new System.Drawing.Size(33, 19);
			this.CurveText.TabIndex = 2;
			this.CurveText.Text = "0";
			// 
			// IndexText
			// 
			this.IndexText.AcceptsReturn = true;
			this.IndexText.AutoSize = false;
			this.IndexText.BackColor = System.Drawing.SystemColors.Window;
			this.IndexText.Cursor = System.Windows.Forms.Cursors.IBeam;
			this.IndexText.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.IndexText.ForeColor = System.Drawing.SystemColors.WindowText;
			this.IndexText.Location = new System.Drawing.Point(152, 11);
			this.IndexText.MaxLength = 0;
			this.IndexText.Name = "IndexText";
			this.IndexText.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.IndexText.Size = new System.Drawing.Size(33, 19);
			this.IndexText.TabIndex = 1;
			this.IndexText.Text = "0";
			// 
			// HelpButton_Renamed
			// 
			this.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control;
			this.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default;
			this.HelpButton_Renamed.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText;
			this.HelpButton_Renamed.Location = new System.Drawing.Point(232, 8);
			this.HelpButton_Renamed.Name = "HelpButton_Renamed";
			this.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.HelpButton_Renamed.Size = new System.Drawing.Size(65, 25);
			this.HelpButton_Renamed.TabIndex = 0;
			this.HelpButton_Renamed.Text = "Help";
			// 
			// Label1
			// 
			this.Label1.BackColor = System.Drawing.SystemColors.Control;
			this.Label1.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label1.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label1.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label1.Location = new System.Drawing.Point(8, 12);
			this.Label1.Name = "Label1";
			this.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label1.Size = new System.Drawing.Size(33, 17);
			this.Label1.TabIndex = 4;
			this.Label1.Text = "Curve";
			// 
			// Label2
			// 
			this.Label2.BackColor = System.Drawing.SystemColors.Control;
			this.Label2.Cursor = System.Windows.Forms.Cursors.Default;
			this.Label2.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Label2.ForeColor = System.Drawing.SystemColors.ControlText;
			this.Label2.Location = new System.Drawing.Point(112, 12);
			this.Label2.Name = "Label2";
			this.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.Label2.Size = new System.Drawing.Size(33, 17);
			this.Label2.TabIndex = 3;
			this.Label2.Text = "Index";
			// 
			// DynaPlot1
			// 
			this.DynaPlot1.Axes.XAxis.StringFrom = "-1,1";
			this.DynaPlot1.Axes.XAxis.TimeFormat = "d\nT";
			this.DynaPlot1.Axes.Y1Axis.StringFrom = "-21";
			this.DynaPlot1.Axes.Y1Axis.StringTo = "220";
			this.DynaPlot1.Axes.Y1Axis.TimeFormat = "d\nT";
			this.DynaPlot1.Axes.Y1Axis.Visible = false;
			this.DynaPlot1.Axes.YAxis.StringFrom = "-1,1";
			this.DynaPlot1.Axes.YAxis.TimeFormat = "d\nT";
			this.DynaPlot1.Chart.Background.Bitmap = "";
			this.DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control;
			this.DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight;
			this.DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption;
			this.DynaPlot1.Chart.Border.MaxWidth = 4;
			this.DynaPlot1.Chart.Border.SizingFactor = 30;
			this.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Raised;
			this.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Raised;
			this.DynaPlot1.Chart.TextDescriptor.Cursor.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText;
			this.DynaPlot1.Chart.TextDescriptor.Legend.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.Title.SizingFactor = 80;
			this.DynaPlot1.Chart.TextDescriptor.Title.Text = "Title";
			this.DynaPlot1.Chart.TextDescriptor.XNumbers.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.XText.MaxFontSize = 25;
			this.DynaPlot1.Chart.TextDescriptor.XText.SizingFactor = 60;
			this.DynaPlot1.Chart.TextDescriptor.XText.Text = "XText";
			this.DynaPlot1.Chart.TextDescriptor.XUnit.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.XUnit.Text = "XUnit";
			this.DynaPlot1.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.Y1Text.Orientation = -90;
			this.DynaPlot1.Chart.TextDescriptor.Y1Text.SizingFactor = 60;
			this.DynaPlot1.Chart.TextDescriptor.Y1Text.Text = "Y1Text";
			this.DynaPlot1.Chart.TextDescriptor.Y1Unit.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit";
			this.DynaPlot1.Chart.TextDescriptor.YNumbers.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.YText.Orientation = 90;
			this.DynaPlot1.Chart.TextDescriptor.YText.SizingFactor = 60;
			this.DynaPlot1.Chart.TextDescriptor.YText.Text = "YText";
			this.DynaPlot1.Chart.TextDescriptor.YUnit.SizingFactor = 20;
			this.DynaPlot1.Chart.TextDescriptor.YUnit.Text = "YUnit";
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 255, 0), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 255), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 0), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 255, 255), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(128, 128, 0), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 0, 255), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 192, 0), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 128), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.DataCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(128, 0, 128), DynaPlot.LineStyle.Solid, 1));
			this.DynaPlot1.Legend.EnableSelection = true;
			this.DynaPlot1.Location = new System.Drawing.Point(0, 56);
			this.DynaPlot1.Logo = "";
			this.DynaPlot1.Name = "DynaPlot1";
			this.DynaPlot1.Plot.Background.Bitmap = "";
			this.DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black;
			this.DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight;
			this.DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue;
			this.DynaPlot1.Plot.Border.MaxWidth = 4;
			this.DynaPlot1.Plot.Border.SizingFactor = 40;
			this.DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Sunken;
			this.DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Sunken;
			this.DynaPlot1.Plot.Pens.ActiveCursor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 0, 0), DynaPlot.LineStyle.Solid, 1);
			this.DynaPlot1.Plot.Pens.InactiveCursor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 255), DynaPlot.LineStyle.Dot, 1);
			this.DynaPlot1.Plot.Pens.XMajor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Solid, 1);
			this.DynaPlot1.Plot.Pens.XMinor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Dash, 1);
			this.DynaPlot1.Plot.Pens.Y1Major = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.Solid, 1);
			this.DynaPlot1.Plot.Pens.Y1Minor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.Dash, 1);
			this.DynaPlot1.Plot.Pens.YMajor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Solid, 1);
			this.DynaPlot1.Plot.Pens.YMinor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Dash, 1);
			this.DynaPlot1.Size = new System.Drawing.Size(464, 240);
			this.DynaPlot1.TabIndex = 5;
			this.DynaPlot1.ToleranceCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 0), DynaPlot.LineStyle.Solid, 1));
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(477, 336);
			this.Controls.AddRange(new System.Windows.Forms.Control[] { this.DynaPlot1, this.CurveText, this.IndexText, this.HelpButton_Renamed, this.Label1, this.Label2 });
			this.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Location = new System.Drawing.Point(4, 23);
			this.Name = "Form1";
			this.Text = "LockToCurve";
			this.ResumeLayout(false);
		}
		private void Form1_Load(System.Object eventSender, System.EventArgs eventArgs)
		{
			DynaPlot.Curve xNewCurve;
			short i;
			double[] data1 = new double[20];
			double[] data2 = new double[20];
			// The third curve has 18 points against 20 for the others, so the valid lock index
			// depends on the curve chosen.
			double[] data3 = new double[18];
			
			i = 0;
			while (i <= 19)
			{
				// Values stay within ±5; for example i = 1 gives 5·sin(1.111) ≈ 4.48.
				data1[i] = 5.0 * Math.Sin(i * 1.111);
				data2[i] = 5.0 * Math.Sin(i * 2.345);
				i = System.Convert.ToInt16(unchecked(i + 1));
			}
			
			i = 0;
			while (i <= 17)
			{
				data3[i] = 5.0 * Math.Sin(i * 3.789);
				i = System.Convert.ToInt16(unchecked(i + 1));
			}
			
			// Each curve gets its own OffsetY of 5, 10 or 15, which sets the curves apart
			// vertically.
			xNewCurve = DynaPlot1.DataCurves.AddParametric("c0", 1, 1, data1, -1).Curve;
			xNewCurve.OffsetY = 5;
			xNewCurve = DynaPlot1.DataCurves.AddParametric("c1", 1, 1, data2, -1).Curve;
			xNewCurve.OffsetY = 10;
			xNewCurve = DynaPlot1.DataCurves.AddParametric("c2", 1, 1, data3, -1).Curve;
			xNewCurve.OffsetY = 15;
			
			DynaPlot1.Cursors.Enable.State = true;
			DynaPlot1.Legend.Show.State = true;
			
			// Clearing the flag before SetBounds lets the Resize raised by the one-pixel height
			// change run, so the plot gets its first layout.
			m_bIsInitialising = false;
			//get back to incorr size after all the work done by the designer
			SetBounds(Left, Top, Width, Height - 1);
		}

		private void CurveText_TextChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (m_bIsInitialising) { return; }
			
			// Val parses the leading number and gives 0 for text without one. Math.Round rounds
			// halves to even, so "2.6" locks curve 3 but "2.5" locks curve 2.
			DynaPlot1.Cursors.LockCurve = System.Convert.ToInt32(Math.Round(Conversion.Val(CurveText.Text)));
			
		}
		private void IndexText_TextChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (m_bIsInitialising) { return; }
			
			DynaPlot1.Cursors.LockIndex = System.Convert.ToInt32(Math.Round(Conversion.Val(IndexText.Text)));
			
		}
		private void Form1_Resize(System.Object eventSender, System.EventArgs eventArgs)
		{
			if (m_bIsInitialising) { return; }
			// With the 25-pixel button, the top is 1.5 × 25 = 37.5, rounded to 38. In the
			// designer's 336-pixel client, the height is 298.5, rounded to 298.
			DynaPlot1.SetBounds(0, System.Convert.ToInt32(Math.Round(1.5 * HelpButton_Renamed.Height)), this.ClientRectangle.Width, System.Convert.ToInt32(Math.Round(this.ClientRectangle.Height - 1.5 * HelpButton_Renamed.Height)));
			
		}
		private void HelpButton_Renamed_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The help file path is relative, three folders up.
			Help.ShowHelp(this, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID);
		}
		private void DynaPlot1_NeedCursorText(System.Object sender, DynaPlot.NeedCursorTextEventArgs e)
		{
			// Only the active cursor updates the boxes. Setting their Text raises TextChanged,
			// which writes the shown curve and index back into LockCurve and LockIndex.
			if (DynaPlot1.Cursors.ActiveCursorIndex == e.CursorIndex)
			{
				CurveText.Text = Conversions.ToString(e.CurveNumber);
				IndexText.Text = Conversions.ToString(e.CurveIndex);
			}
		}
	}
}
