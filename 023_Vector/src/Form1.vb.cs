/*
 * Builds the window's controls and wires their events: a tangent checkbox, a direction combo box,
 * a help button, a label and a DynaPlot chart. Each event-bearing control sits behind a property
 * whose setter moves the handler from the old control to the new one. That way, assigning a
 * control in InitializeComponent is enough to hook up its handler. Dispose releases the components
 * container, which the tooltip is created into.
 */
namespace Vector;
using System;
using Microsoft.VisualBasic.CompilerServices;

internal partial class Form1 : System.Windows.Forms.Form
{
	// Form remplace la méthode Dispose pour nettoyer la liste des composants.
	protected override void Dispose(bool Disposing)
	{
		// The container is released only on an explicit Dispose, not when the form is finalized;
		// the base call runs in both cases.
		if (Disposing)
		{
			if (!(components == null))
			{
				components.Dispose();
			}
		}
		base.Dispose(Disposing);
	}

	/// <summary>
	/// Owns components that are not controls, such as ToolTip1. It stays null if
	/// InitializeComponent never ran, which is why it is null-checked.
	/// </summary>
	private System.ComponentModel.IContainer components;
	public System.Windows.Forms.ToolTip ToolTip1;

	/// <summary>
	/// The same setter pattern repeats below: unhook the old control, store the new one, hook it.
	/// Without the unhook step, a replaced control would keep firing into this form.
	/// </summary>
	[System.Runtime.CompilerServices.AccessedThroughProperty("CheckTangent")]
	private System.Windows.Forms.CheckBox _CheckTangent;
	public virtual System.Windows.Forms.CheckBox CheckTangent
	{
		get
		{
			return _CheckTangent;
		}

		// Synchronized locks the instance while the setter runs, so the detach, store and attach
		// steps do not interleave.
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		set
		{
			if (_CheckTangent != null)
			{
				_CheckTangent.CheckStateChanged -= CheckTangent_CheckStateChanged;
			}

			_CheckTangent = value;
			if (_CheckTangent != null)
			{
				// When InitializeComponent assigns the checkbox, this wires it to the handler that
				// sets Tangent on every marker.
				_CheckTangent.CheckStateChanged += CheckTangent_CheckStateChanged;
			}
		}
	}
	[System.Runtime.CompilerServices.AccessedThroughProperty("ComboDirection")]
	private System.Windows.Forms.ComboBox _ComboDirection;
	public virtual System.Windows.Forms.ComboBox ComboDirection
	{
		get
		{
			return _ComboDirection;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		set
		{
			if (_ComboDirection != null)
			{
				_ComboDirection.SelectedIndexChanged -= ComboDirection_SelectedIndexChanged;
			}

			_ComboDirection = value;
			if (_ComboDirection != null)
			{
				// This handler reads ComboDirection.Text. The designer's initial "Out" text can
				// fire it before any markers exist.
				_ComboDirection.SelectedIndexChanged += ComboDirection_SelectedIndexChanged;
			}
		}
	}
	[System.Runtime.CompilerServices.AccessedThroughProperty("HelpButton_Renamed")]
	private System.Windows.Forms.Button _HelpButton_Renamed;
	public virtual System.Windows.Forms.Button HelpButton_Renamed
	{
		get
		{
			return _HelpButton_Renamed;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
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
	[System.Runtime.CompilerServices.AccessedThroughProperty("Label1")]
	private System.Windows.Forms.Label _Label1;
	public virtual System.Windows.Forms.Label Label1
	{
		get
		{
			return _Label1;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		set
		{
			// The label raises no handled events, so its setter only stores the value.
			_Label1 = value;
		}
	}
	[System.Runtime.CompilerServices.AccessedThroughProperty("DynaPlot1")]
	private DynaPlot.DynaPlot _DynaPlot1;
	internal virtual DynaPlot.DynaPlot DynaPlot1
	{
		get
		{
			return _DynaPlot1;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		set
		{
			if (_DynaPlot1 != null)
			{
				_DynaPlot1.MouseMove -= DynaPlot1_MouseMove;
			}

			_DynaPlot1 = value;
			if (_DynaPlot1 != null)
			{
				// Mouse moves over the chart re-aim every vector marker toward the cursor.
				_DynaPlot1.MouseMove += DynaPlot1_MouseMove;
			}
		}
	}

	// REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	// Elle peut être modifiée en utilisant le Concepteur Windows Form.  
	// Ne la modifiez pas en utilisant l'éditeur de code.
	[System.Diagnostics.DebuggerStepThrough()]
	private void InitializeComponent()
	{
		components = new System.ComponentModel.Container();
		ToolTip1 = new System.Windows.Forms.ToolTip(components);
		CheckTangent = new System.Windows.Forms.CheckBox();
		ComboDirection = new System.Windows.Forms.ComboBox();
		HelpButton_Renamed = new System.Windows.Forms.Button();
		Label1 = new System.Windows.Forms.Label();
		DynaPlot1 = new DynaPlot.DynaPlot();
		SuspendLayout();
		// 
		// CheckTangent
		// 
		CheckTangent.BackColor = System.Drawing.SystemColors.Control;
		CheckTangent.Cursor = System.Windows.Forms.Cursors.Default;
		CheckTangent.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
		CheckTangent.ForeColor = System.Drawing.SystemColors.ControlText;
		CheckTangent.Location = new System.Drawing.Point(280, 384);
		CheckTangent.Name = "CheckTangent";
		CheckTangent.RightToLeft = System.Windows.Forms.RightToLeft.No;
		CheckTangent.Size = new System.Drawing.Size(105, 17);
		CheckTangent.TabIndex = 4;
		CheckTangent.Text = "Tangent";
		// 
		// ComboDirection
		// 
		ComboDirection.BackColor = System.Drawing.SystemColors.Window;
		ComboDirection.Cursor = System.Windows.Forms.Cursors.Default;
		ComboDirection.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
		ComboDirection.ForeColor = System.Drawing.SystemColors.WindowText;
		ComboDirection.Items.AddRange(new object[] { "None", "Out", "In" });
		ComboDirection.Location = new System.Drawing.Point(168, 376);
		ComboDirection.Name = "ComboDirection";
		ComboDirection.RightToLeft = System.Windows.Forms.RightToLeft.No;
		ComboDirection.Size = new System.Drawing.Size(81, 22);
		ComboDirection.TabIndex = 3;
		ComboDirection.Text = "Out";
		// 
		// HelpButton_Renamed
		// 
		HelpButton_Renamed.BackColor = System.Drawing.SystemColors.Control;
		HelpButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default;
		HelpButton_Renamed.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
		HelpButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText;
		HelpButton_Renamed.Location = new System.Drawing.Point(8, 368);
		HelpButton_Renamed.Name = "HelpButton_Renamed";
		HelpButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No;
		HelpButton_Renamed.Size = new System.Drawing.Size(65, 25);
		HelpButton_Renamed.TabIndex = 1;
		HelpButton_Renamed.Text = "Help";
		// 
		// Label1
		// 
		Label1.BackColor = System.Drawing.SystemColors.Control;
		Label1.Cursor = System.Windows.Forms.Cursors.Default;
		Label1.Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
		Label1.ForeColor = System.Drawing.SystemColors.ControlText;
		Label1.Location = new System.Drawing.Point(88, 368);
		Label1.Name = "Label1";
		Label1.RightToLeft = System.Windows.Forms.RightToLeft.No;
		Label1.Size = new System.Drawing.Size(49, 21);
		Label1.TabIndex = 2;
		Label1.Text = "Direction";
		// 
		// DynaPlot1
		// 
		DynaPlot1.Axes.XAxis.StringFrom = "-1,1";
		DynaPlot1.Axes.XAxis.TimeFormat = "d\nT";
		DynaPlot1.Axes.Y1Axis.StringFrom = "-21";
		DynaPlot1.Axes.Y1Axis.StringTo = "220";
		DynaPlot1.Axes.Y1Axis.TimeFormat = "d\nT";
		DynaPlot1.Axes.Y1Axis.Visible = false;
		DynaPlot1.Axes.YAxis.StringFrom = "-1,1";
		DynaPlot1.Axes.YAxis.TimeFormat = "d\nT";
		DynaPlot1.Chart.Background.Bitmap = "";
		DynaPlot1.Chart.Background.Color = System.Drawing.SystemColors.Control;
		DynaPlot1.Chart.Border.Color = System.Drawing.SystemColors.ControlLightLight;
		DynaPlot1.Chart.Border.ColorHighlight = System.Drawing.SystemColors.ActiveCaption;
		DynaPlot1.Chart.Border.MaxWidth = 4;
		DynaPlot1.Chart.Border.SizingFactor = 30;
		DynaPlot1.Chart.Border.Type = DynaPlot.BorderType.Sunken;
		DynaPlot1.Chart.Border.TypeHighlight = DynaPlot.BorderType.Sunken;
		DynaPlot1.Chart.TextDescriptor.Cursor.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.Cursor.TextColor = System.Drawing.SystemColors.ActiveCaptionText;
		DynaPlot1.Chart.TextDescriptor.Legend.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.Title.SizingFactor = 80;
		DynaPlot1.Chart.TextDescriptor.Title.Text = "Title";
		DynaPlot1.Chart.TextDescriptor.XNumbers.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.XText.MaxFontSize = 25;
		DynaPlot1.Chart.TextDescriptor.XText.SizingFactor = 60;
		DynaPlot1.Chart.TextDescriptor.XText.Text = "XText";
		DynaPlot1.Chart.TextDescriptor.XUnit.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.XUnit.Text = "XUnit";
		DynaPlot1.Chart.TextDescriptor.Y1Numbers.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.Y1Text.Orientation = -90;
		DynaPlot1.Chart.TextDescriptor.Y1Text.SizingFactor = 60;
		DynaPlot1.Chart.TextDescriptor.Y1Text.Text = "Y1Text";
		DynaPlot1.Chart.TextDescriptor.Y1Unit.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.Y1Unit.Text = "Y1Unit";
		DynaPlot1.Chart.TextDescriptor.YNumbers.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.YText.Orientation = 90;
		DynaPlot1.Chart.TextDescriptor.YText.SizingFactor = 60;
		DynaPlot1.Chart.TextDescriptor.YText.Text = "YText";
		DynaPlot1.Chart.TextDescriptor.YUnit.SizingFactor = 20;
		DynaPlot1.Chart.TextDescriptor.YUnit.Text = "YUnit";
		DynaPlot1.Legend.EnableSelection = true;
		DynaPlot1.Location = new System.Drawing.Point(8, 8);
		DynaPlot1.Logo = "";
		DynaPlot1.Name = "DynaPlot1";
		DynaPlot1.Plot.Background.Bitmap = "";
		DynaPlot1.Plot.Background.Color = System.Drawing.Color.Black;
		DynaPlot1.Plot.Border.Color = System.Drawing.SystemColors.ControlLightLight;
		DynaPlot1.Plot.Border.ColorHighlight = System.Drawing.Color.Blue;
		DynaPlot1.Plot.Border.MaxWidth = 4;
		DynaPlot1.Plot.Border.SizingFactor = 40;
		DynaPlot1.Plot.Border.Type = DynaPlot.BorderType.Plain;
		DynaPlot1.Plot.Border.TypeHighlight = DynaPlot.BorderType.Plain;
		DynaPlot1.Size = new System.Drawing.Size(416, 328);
		DynaPlot1.TabIndex = 5;
		// 
		// Form1
		// 
		AutoScaleBaseSize = new System.Drawing.Size(5, 13);
		ClientSize = new System.Drawing.Size(441, 408);
		Controls.AddRange(new System.Windows.Forms.Control[] { DynaPlot1, CheckTangent, ComboDirection, HelpButton_Renamed, Label1 });
		Font = new System.Drawing.Font("Arial", 8.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, (byte)0);
		Location = new System.Drawing.Point(4, 23);
		Name = "Form1";
		Text = "Vector";
		ResumeLayout(false);
	}
}
