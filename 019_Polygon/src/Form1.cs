/*
 * Shows a closed, filled polygon on a DynaPlot chart, with a Help button and a check box under it.
 * The constructor hooks Load and Resize and allocates the x and y arrays before the designer
 * builds the controls. Load fills the arrays, adds them as one curve, then shrinks the form a
 * pixel so Resize lays out the controls. The check box switches whether that curve is drawn behind
 * the grid.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using DynaPlot;

namespace Polygon
{
	internal class Form1 : System.Windows.Forms.Form
	{

#region " Windows Form Designer generated code "

		public Form1()
		{
			Resize += Form1_Resize;
			Load += Form1_Load;
			__ENCList.Add(new WeakReference(this));
			// Load writes into these arrays without allocating them, so they must exist before it
			// runs.
			x = new double[N];
			y = new double[N];

			//This call is required by the Windows Form Designer.
			InitializeComponent();

		}

		//Form overrides dispose to clean up the component list.
		protected override void Dispose(bool Disposing)
		{
			if (Disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(Disposing);
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		public System.Windows.Forms.ToolTip ToolTip1;
        public virtual System.Windows.Forms.CheckBox DrawBehindGrid
		{
			get
			{
				return _DrawBehindGrid;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The handler is unhooked from the old check box first, so a replaced control
				// stops driving the curve.
				if (_DrawBehindGrid != null)
				{
					_DrawBehindGrid.CheckStateChanged -= DrawBehindGrid_CheckStateChanged;
				}
				_DrawBehindGrid = value;
				if (_DrawBehindGrid != null)
				{
					_DrawBehindGrid.CheckStateChanged += DrawBehindGrid_CheckStateChanged;
				}
			}
		}
		private System.Windows.Forms.CheckBox _DrawBehindGrid;
        public virtual System.Windows.Forms.Button HelpButton_Renamed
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
		private System.Windows.Forms.Button _HelpButton_Renamed;
        internal virtual DynaPlot.DynaPlot DynaPlot1
		{
			get
			{
				return _DynaPlot1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_DynaPlot1 = value;
			}
		}
		private DynaPlot.DynaPlot _DynaPlot1;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.
		//Do not modify it using the code editor.
        [DebuggerStepThrough()]
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			this.ToolTip1 = new System.Windows.Forms.ToolTip(components);
            this.DrawBehindGrid = new System.Windows.Forms.CheckBox();
            this.HelpButton_Renamed = new System.Windows.Forms.Button();
            this.DynaPlot1 = new DynaPlot.DynaPlot();
            this.SuspendLayout();
            //
            //DrawBehindGrid
            //
            this.DrawBehindGrid.BackColor = System.Drawing.SystemColors.Control;
            this.DrawBehindGrid.Cursor = System.Windows.Forms.Cursors.Default;
            this.DrawBehindGrid.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
            this.DrawBehindGrid.ForeColor = System.Drawing.SystemColors.ControlText;
            this.DrawBehindGrid.Location = new System.Drawing.Point(104, 328);
            this.DrawBehindGrid.Name = "DrawBehindGrid";
            this.DrawBehindGrid.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.DrawBehindGrid.Size = new System.Drawing.Size(137, 17);
            this.DrawBehindGrid.TabIndex = 1;
            this.DrawBehindGrid.Text = "Draw behind grid";
            //
            //Help
            //
            this.HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control;
            this.HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default;
            this.HelpButton_Renamed.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
            this.HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText;
            this.HelpButton_Renamed.Location = new System.Drawing.Point(0, 328);
            this.HelpButton_Renamed.Name = "HelpButton_Renamed";
            this.HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.HelpButton_Renamed.Size = new System.Drawing.Size(65, 25);
            this.HelpButton_Renamed.TabIndex = 0;
            this.HelpButton_Renamed.Text = "Help";
            //
            //DynaPlot1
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
            this.DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Sunken;
            this.DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken;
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
            this.DynaPlot1.Location = new System.Drawing.Point(8, 16);
            this.DynaPlot1.Logo = "";
            this.DynaPlot1.Name = "DynaPlot1";
            this.DynaPlot1.Plot.Background.Bitmap = "";
            this.DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black;
            this.DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight;
            this.DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue;
            this.DynaPlot1.Plot.Border.MaxWidth = 4;
            this.DynaPlot1.Plot.Border.SizingFactor = 40;
            this.DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.FrameIn;
            this.DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.FrameIn;
            this.DynaPlot1.Plot.Pens.ActiveCursor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 0, 0), DynaPlot.LineStyle.Solid, 1);
            this.DynaPlot1.Plot.Pens.InactiveCursor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 255), DynaPlot.LineStyle.Dash, 1);
            this.DynaPlot1.Plot.Pens.XMajor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Solid, 1);
            this.DynaPlot1.Plot.Pens.XMinor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Dash, 1);
            this.DynaPlot1.Plot.Pens.Y1Major = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.Solid, 1);
            this.DynaPlot1.Plot.Pens.Y1Minor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 0, 192), DynaPlot.LineStyle.Dash, 1);
            this.DynaPlot1.Plot.Pens.YMajor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Solid, 1);
            this.DynaPlot1.Plot.Pens.YMinor = new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(0, 128, 0), DynaPlot.LineStyle.Dash, 1);
            this.DynaPlot1.Size = new System.Drawing.Size(416, 272);
            this.DynaPlot1.TabIndex = 2;
            this.DynaPlot1.ToleranceCurves.PenStyles.Add(new DynaPlot.PenStyle(System.Drawing.Color.FromArgb(255, 255, 0), DynaPlot.LineStyle.Solid, 1));
            //
            //Form1
            //
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(442, 355);
            this.Controls.AddRange(new System.Windows.Forms.Control[] { this.DynaPlot1, this.DrawBehindGrid, this.HelpButton_Renamed });
            this.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, Convert.ToByte(0));
            this.Location = new System.Drawing.Point(4, 23);
            this.Name = "Form1";
            this.Text = "Polygon";
            this.ResumeLayout(false);
		}
#endregion

		private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
		[STAThread]
		public static void Main()
		{
			System.Windows.Forms.Application.Run(Polygon.My.MyProject.Forms.Form1);
		}

		private const string HTMLHelpFile = "..\\..\\..\\dynaplotdemohelp\\dynaplotdemohelp.chm";
		private const string HTMLTopicID = "201";

		private const double pi = 3.14159265358979;
		/// <summary>
		/// Point count: N-1 distinct vertices plus one closing copy of the first.
		/// </summary>
		private const short N = 15;
		private double[] x;
		private double[] y;

		private void Form1_Load(System.Object eventSender, System.EventArgs eventArgs)
		{
			DynaPlot.DataCurve DataCurve;
			var loopTo = N - 2;
			for (short i = 0; i <= loopTo; i++)
			{
				// Vertices lie on an ellipse centred at (10, 0) with half-widths 7 and 75, stepped
				// by 2π/14; i = 0 gives (17, 0) and i = 7 gives (3, 0).
				x[i] = 10.0 + 7.0 * Math.Cos(2.0 * pi * i / (N - 1));
				y[i] = 75.0 * Math.Sin(2.0 * pi * i / (N - 1));
			}
			// Repeating the first vertex closes the outline for the fill; the literal 14 equals
			// N-1 only while N is 15.
			x[14] = x[0];
			y[14] = y[0];
			DataCurve = this.DynaPlot1.DataCurves.Add("Poly1", x, y, -1, false);
			DataCurve.Curve.Style = DynaPlot.CurveStyles.Filled;
			DynaPlot1.Axes.YAxis.From = -100.0;
			DynaPlot1.Axes.YAxis.To = 100.0;
			// The one-pixel height change raises Resize, which positions the plot and the controls
			// below it.
			this.SetBounds(this.Left, this.Top, this.Width, this.Height - 1);
		}

		private void DrawBehindGrid_CheckStateChanged(System.Object eventSender, System.EventArgs eventArgs)
		{
			// Indeterminate counts as checked; index 0 is the polygon curve added in Load.
			DynaPlot1.DataCurves[0].Curve.DrawBehindGrid = DrawBehindGrid.CheckState != CheckState.Unchecked;
		}

		private void Form1_Resize(System.Object eventSender, System.EventArgs eventArgs)
		{
			// The plot takes the full client width and all height above the button, less one
			// pixel; the button and check box share the row beneath it.
			this.DynaPlot1.SetBounds(0, 0, this.ClientRectangle.Width, this.ClientRectangle.Height - HelpButton_Renamed.Height - 1);
			HelpButton_Renamed.Left = 0;
			HelpButton_Renamed.Top = this.DynaPlot1.Height + 1;
			DrawBehindGrid.Top = HelpButton_Renamed.Top;
		}

		private void HelpButton_Renamed_Click(System.Object eventSender, System.EventArgs eventArgs)
		{
			System.Windows.Forms.Help.ShowHelp(this, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID);
		}
	}
}
