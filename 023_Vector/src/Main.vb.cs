/*
 * Fills the chart with a grid of vector markers when the form loads. As the mouse moves over the
 * chart, it turns each vector toward the cursor and shrinks it with distance. The combo box and
 * checkbox push a direction or tangent setting onto every marker. m_bLoading is true from the
 * constructor until the end of Form1_Load, so control events raised during setup are ignored.
 * Resize keeps the chart filling the window above a single row of controls.
 */
namespace Vector;
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

partial class Form1
{
	/// <summary>
	/// Set before InitializeComponent and cleared at the end of Form1_Load. While it is true, the
	/// combo and checkbox handlers return at once.
	/// </summary>
	private bool m_bLoading;

	/// <summary>
	/// The relative path is resolved against the process's working directory.
	/// </summary>
	private const string HTMLHelpFile = "..\\..\\..\\dynaplotdemohelp\\dynaplotdemohelp.chm"; // Help file
	private const string HTMLTopicID = "228"; // The help topic

	private const double pi = 3.14159265358979;
	/// <summary>
	/// Both loops in Form1_Load run from 1 to N, so N = 10 gives a 10 by 10 grid of 100 markers.
	/// </summary>
	private const short N = 10; // number of point on x for each value of y
	/// <summary>
	/// The grid spacing. Positions run from 1.3 to 13.0, and the axes span 0 to 14.3 (11 × 1.3),
	/// leaving one spacing of margin on each side.
	/// </summary>
	private const double d = 1.3; // distance between 2 points;
	private const short l = 1; // length of the vector for each point;

	[STAThread()]
	public static void Main()
	{
		// Accessing My.Forms.Form1 creates the default instance on first use.
		Application.Run(Vector.My.MyProject.Forms.Form1);
	}




	private void CheckTangent_CheckStateChanged(object eventSender, EventArgs eventArgs)
	{
		if (m_bLoading)
			return;




		int i;
		DynaPlot.Marker m;
		// With no markers, loopTo is -1 and the loop body never runs.
		var loopTo = checked(DynaPlot1.Markers.Count - 1);
		for (i = 0; i <= loopTo; i++)
		{
			m = DynaPlot1.Markers[i];
			m.Vector.Tangent = CheckTangent.CheckState == CheckState.Checked;
		}
	}

	private void ComboDirection_SelectedIndexChanged(object eventSender, EventArgs eventArgs)
	{
		int i;
		DynaPlot.Marker m;




		if (m_bLoading)
			return;




		int dimAR1 = 0;
		var loopTo = checked(DynaPlot1.Markers.Count - 1);
		for (i = dimAR1; i <= loopTo; i++)
		{
			m = DynaPlot1.Markers[i];
			// Any text other than "Out", "In" or "None" leaves each marker's direction unchanged.
			switch (ComboDirection.Text ?? "")
			{
				case "Out":
					{
						m.Vector.Direction = DynaPlot.VectorDirection.Out;
						break;
					}

				case "In":
					{
						m.Vector.Direction = DynaPlot.VectorDirection.In;
						break;
					}

				case "None":
					{
						m.Vector.Direction = DynaPlot.VectorDirection.None;
						break;
					}
			}
		}
	}

	private void Form1_Load(object eventSender, EventArgs eventArgs)
	{
		int row;
		int col;
		DynaPlot.Marker m;

		col = 1;
		do
		{
			row = 1;
			do
			{
				// Marker x comes from row and y from col. For example, row 3, col 2 gives (3.9,
				// 2.6).
				m = DynaPlot1.Markers.Add(row * d, col * d, System.Drawing.Color.Blue, DynaPlot.MarkerType.Vector);
				m.Vector.Length = 1.0d;
				row = checked(row + 1);
			}
			while (!(row > N));
			col = checked(col + 1);
		}
		while (!(col > N));

		DynaPlot1.Axes.XAxis.From = 0.0d;
		DynaPlot1.Axes.XAxis.To = 14.3d;
		DynaPlot1.Axes.YAxis.From = 0.0d;
		DynaPlot1.Axes.YAxis.To = 14.3d;
		DynaPlot1.Axes.XAxis.GridType = DynaPlot.GridType.None;
		DynaPlot1.Axes.YAxis.GridType = DynaPlot.GridType.None;

		DynaPlot1.Chart.TextDescriptor[DynaPlot.TextDescriptorId.Title].Visible = false;
		DynaPlot1.Chart.TextDescriptor[DynaPlot.TextDescriptorId.XUnit].Visible = false;
		DynaPlot1.Chart.TextDescriptor[DynaPlot.TextDescriptorId.YUnit].Visible = false;
		DynaPlot1.Chart.TextDescriptor[DynaPlot.TextDescriptorId.X].Visible = false;
		DynaPlot1.Chart.TextDescriptor[DynaPlot.TextDescriptorId.Y].Visible = false;

		// Clearing the flag only after the markers exist lets later combo and checkbox changes
		// apply to all 100 of them. The SetBounds call then shrinks the form by one pixel, which
		// fires Form1_Resize once.
		m_bLoading = false;


		// Provoque un Form_Resize toujours non déclenché
		SetBounds(Left, Top, Width, checked(Height - 1));



	}

	private void Form1_Resize(object eventSender, EventArgs eventArgs)
	{
		// The chart takes the full client width, and the client height minus the help button's
		// height and a 1-pixel gap. The other controls follow left to right with 1-pixel gaps.
		DynaPlot1.SetBounds(0, 0, ClientRectangle.Width, checked(ClientRectangle.Height - HelpButton_Renamed.Height - 1));
		HelpButton_Renamed.Left = 0;
		HelpButton_Renamed.Top = checked(DynaPlot1.Height + 1);
		Label1.Top = HelpButton_Renamed.Top;
		Label1.Left = checked(HelpButton_Renamed.Left + HelpButton_Renamed.Width + 1);
		ComboDirection.Top = HelpButton_Renamed.Top;
		ComboDirection.Left = checked(Label1.Left + Label1.Width + 1);
		CheckTangent.Top = HelpButton_Renamed.Top;
		CheckTangent.Left = checked(ComboDirection.Left + ComboDirection.Width + 1);
	}

	/// <summary>
	/// Handlers are attached and m_bLoading is set before InitializeComponent. As a result, events
	/// fired while the controls are created and set up are ignored.
	/// </summary>
	public Form1()
	{
		Load += Form1_Load;
		Resize += Form1_Resize;
		__ENCList.Add(new System.WeakReference(this));
		m_bLoading = true;
		InitializeComponent();
	}

	private void HelpButton_Renamed_Click(object eventSender, EventArgs eventArgs)
	{
		Help.ShowHelp(this, HTMLHelpFile, HelpNavigator.TopicId, HTMLTopicID);
	}

	private void DynaPlot1_MouseMove(object sender, MouseEventArgs e)
	{
		double angle;
		double hypothenuse;
		DynaPlot.Marker m;
		double dValX;
		double dValY;
		int iIndice;


		// Converts the pixel position into axis values, so distances are measured in the same
		// units as marker positions.
		dValX = DynaPlot1.Axes.XAxis.PhysicalCoordinate(e.X);
		dValY = DynaPlot1.Axes.YAxis.PhysicalCoordinate(e.Y);

		int dimAR1 = 0;
		var loopTo = checked(DynaPlot1.Markers.Count - 1);
		for (iIndice = dimAR1; iIndice <= loopTo; iIndice++)
		{
			m = DynaPlot1.Markers[iIndice];
			// Markers whose x equals the cursor's x are skipped to avoid dividing by zero, so they
			// keep their previous angle and length.
			if (dValX - m.PositionX != 0.0d)
			{
				angle = Math.Atan((dValY - m.PositionY) / (dValX - m.PositionX));
				// Atan only returns angles from -π/2 to π/2, so adding π covers a cursor to the
				// left. For example, dx = -1 and dy = 0 gives atan(0) + π = π, which points left.
				if (dValX - m.PositionX < 0.0d)
					angle = angle + pi;
				hypothenuse = Math.Sqrt((dValX - m.PositionX) * (dValX - m.PositionX) + (dValY - m.PositionY) * (dValY - m.PositionY));
				m.Vector.Angle = angle;
				// The length shrinks with distance. At distance 1 it is 0.5, at distance 9 it is
				// 0.1, and it never reaches the initial length of 1.
				m.Vector.Length = 1.0d / (hypothenuse + 1.0d);
			}
		}
	}
}
