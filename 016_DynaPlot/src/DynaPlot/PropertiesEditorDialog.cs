/*
 * Edits a DynaPlot control's appearance in a modal Windows Forms dialog. The constructor takes the
 * chart, plot, axes, text descriptors, grid pens and curve pen-style objects from the edited
 * Properties' owner, and LoadSettings copies their values into the tab pages' controls. Edits stay
 * in the controls until ApplySettings writes everything back through the Save methods, which
 * happens from the OK or Apply button. Color buttons hold their pending color in BackColor, and
 * five parallel list boxes hold the axis labels. Only one axis, one text descriptor and one label
 * axis are shown at a time, so their combo box handlers save the outgoing object before loading
 * the next. The dialog can also save and load skin files, show an about box, and open a help file
 * found through several fallbacks.
 */
#pragma warning disable 1591
#pragma warning disable 1701
#pragma warning disable 1735

using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.Reflection;
using DataSeries;
using DynaPlot.Text;

namespace DynaPlot
{
	/// <summary>
	/// PropertiesEditorDialog is the dialog for viewing and editing the chart properties.
	/// </summary>
	public partial class PropertiesEditorDialog : System.Windows.Forms.Form
	{
		private const string HelpFileName = "propertypages.chm";
		/// <summary>
		/// Registry key under HKEY_LOCAL_MACHINE where StoreHelpFilePath writes, and
		/// ReadHelpFilePath reads, the help file path the user located.
		/// </summary>
		private const string RegistryKeyPath = "Software\\WelleVan\\DynaPlot.Net";

		private System.Windows.Forms.TabControl tabControl;
		private System.Windows.Forms.TabPage tabPage1;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.OpenFileDialog openFileDialog;
		private System.Windows.Forms.GroupBox groupBox3;
		private System.Windows.Forms.Button button1;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.ColorDialog colorDialog;
		private System.Windows.Forms.Button button3;
		private System.Windows.Forms.Button button4;
		private System.Windows.Forms.ColorDialog colorDialog2;
		private System.Windows.Forms.OpenFileDialog openFileDialog2;
		/// <summary>
		/// The Properties object being edited. Its owner supplies every chart object the dialog
		/// works on; the fields below are read from that owner once, in the constructor, and the
		/// Save methods write through them.
		/// </summary>
		internal Properties EditedProperties;
		private System.Windows.Forms.CheckBox chartStretchBitmapCheckBox;
		private System.Windows.Forms.TextBox chartBitmapTextBox;
		private System.Windows.Forms.Button button5;
		private System.Windows.Forms.CheckBox chartTransparentCheckBox;
		private System.Windows.Forms.Button chartBackgroundColorButton;
		private System.Windows.Forms.TextBox chartBorderSizingFactorTextBox;
		private System.Windows.Forms.Button chartBorderHighlightColorButton;
		private System.Windows.Forms.ComboBox chartBorderTypeHighlightComboBox;
		private System.Windows.Forms.ComboBox chartBorderTypeComboBox;
		private System.Windows.Forms.TextBox chartBorderMaxWidthTextBox;
		private System.Windows.Forms.Button chartBorderColorButton;
		private System.Windows.Forms.GroupBox groupBox4;
		private System.Windows.Forms.TextBox plotBorderSizingFactorTextBox;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.ComboBox plotBorderTypeComboBox;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.TextBox plotBorderMaxWidthTextBox;
		private System.Windows.Forms.Button plotBorderColorButton;
		private System.Windows.Forms.GroupBox groupBox5;
		private System.Windows.Forms.CheckBox plotTransparentCheckBox;
		private System.Windows.Forms.Button plotBackgroundColorButton;
		private System.Windows.Forms.GroupBox groupBox6;
		private System.Windows.Forms.CheckBox plotStretchBitmapCheckBox;
		private System.Windows.Forms.TextBox plotBitmapTextBox;
		private System.Windows.Forms.Button button6;
		private System.Windows.Forms.ColorDialog colorDialog3;
		private System.Windows.Forms.OpenFileDialog openFileDialog3;

		private Chart chart;

		private DynaPlot dynaPlot;

		private System.Windows.Forms.TabPage tabPage2;

		private System.Windows.Forms.TabPage tabPage3;
		private System.Windows.Forms.DateTimePicker toDateTimePicker;
		private System.Windows.Forms.DateTimePicker fromDateTimePicker;

		private System.Windows.Forms.TextBox timeFormatTextBox;

		private System.Windows.Forms.Label label8;
		private System.Windows.Forms.CheckBox labelsCenterAlignedCheckBox;
		private System.Windows.Forms.CheckBox tickMarksCheckBox;
		private System.Windows.Forms.ComboBox gridTypeComboBox;
		private System.Windows.Forms.Label label9;
		private System.Windows.Forms.ComboBox annotationComboBox;
		private System.Windows.Forms.Label label10;
		private System.Windows.Forms.ComboBox scaleTypeComboBox;
		private System.Windows.Forms.Label label11;
		private System.Windows.Forms.CheckBox axisVisibleCheckBox;
		private System.Windows.Forms.TextBox toTextBox;
		private System.Windows.Forms.TextBox fromTextBox;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Label label13;
		private System.Windows.Forms.ComboBox axisComboBox;
		private System.Windows.Forms.Label label14;
		private Plot plot;

		private Axes axes;

		private System.Windows.Forms.TabPage tabPage4;
		private System.Windows.Forms.CheckBox textBackgroundTransparentCheckBox;
		private System.Windows.Forms.TextBox textSizingFactorTextBox;
		private System.Windows.Forms.Label label15;
		private System.Windows.Forms.CheckBox textVisibleCheckBox;
		private System.Windows.Forms.Label label16;
		private System.Windows.Forms.Button textBackgroundColorButton;
		private System.Windows.Forms.Label label17;
		private System.Windows.Forms.Label label18;
		private System.Windows.Forms.TextBox maxFontSizeTextBox;
		private System.Windows.Forms.Label label19;
		private System.Windows.Forms.TextBox minFontSizeTextBox;
		private System.Windows.Forms.Label label20;
		private System.Windows.Forms.TextBox orientationTextBox;
		private System.Windows.Forms.Label label21;
		private System.Windows.Forms.ComboBox fontNameComboBox;
		private System.Windows.Forms.ComboBox textDescriptorComboBox;
		private System.Windows.Forms.Button textColorButton;
		private System.Windows.Forms.Label label22;
		private System.Windows.Forms.TextBox descriptorTextTextBox;
		private System.Windows.Forms.Label label23;

		/// <summary>
		/// Axis whose settings the Axis tab shows. It is null until LoadSettings assigns it, which
		/// is what axisComboBox_SelectedIndexChanged checks before saving the axis being left.
		/// </summary>
		private Axis currentAxis;

		/// <summary>
		/// Axis whose labels fill the label list boxes. Only labelAxisComboBox_SelectedIndexChanged
		/// assigns it, and both LoadLabels and SaveLabels dereference it, so it must be set before
		/// either runs.
		/// </summary>
		private Axis labelAxis;

		private TextDescriptors textDescriptors;

		/// <summary>
		/// Descriptor shown on the Text tab, picked from textDescriptors by casting
		/// selectedTextDescriptorIndex to TextDescriptorId; SaveTextDescriptor writes only to this
		/// one.
		/// </summary>
		private TextDescriptor currentTextDescriptor;

		private System.Windows.Forms.TabPage tabPage5;

		private System.Windows.Forms.GroupBox groupBox7;

		private System.Windows.Forms.TextBox y1MinorWidthTextBox;
		private System.Windows.Forms.Button y1MinorColorButton;
		private System.Windows.Forms.ComboBox y1MinorStyleComboBox;
		private System.Windows.Forms.Label label24;
		private System.Windows.Forms.TextBox y1MajorWidthTextBox;
		private System.Windows.Forms.Button y1MajorColorButton;
		private System.Windows.Forms.ComboBox y1MajorStyleComboBox;
		private System.Windows.Forms.Label label25;
		private System.Windows.Forms.TextBox yMinorWidthTextBox;
		private System.Windows.Forms.Button yMinorColorButton;
		private System.Windows.Forms.ComboBox yMinorStyleComboBox;
		private System.Windows.Forms.Label label26;
		private System.Windows.Forms.TextBox yMajorWidthTextBox;
		private System.Windows.Forms.Button yMajorColorButton;
		private System.Windows.Forms.ComboBox yMajorStyleComboBox;
		private System.Windows.Forms.Label label27;
		private System.Windows.Forms.Label label28;
		private System.Windows.Forms.TextBox xMinorWidthTextBox;
		private System.Windows.Forms.Button xMinorColorButton;
		private System.Windows.Forms.ComboBox xMinorStyleComboBox;
		private System.Windows.Forms.Label label29;
		private System.Windows.Forms.Label label30;
		private System.Windows.Forms.Label label31;
		private System.Windows.Forms.TextBox xMajorWidthTextBox;
		private System.Windows.Forms.Button xMajorColorButton;
		private System.Windows.Forms.ComboBox xMajorStyleComboBox;
		private System.Windows.Forms.Label label32;
		private System.Windows.Forms.Label label33;
		private System.Windows.Forms.Label label34;
		private System.Windows.Forms.Label label35;

		private System.Windows.Forms.ColorDialog colorDialog4;
		private System.Windows.Forms.GroupBox groupBox8;
		private System.Windows.Forms.Label label36;
		private System.Windows.Forms.Button activeCursorColorButton;
		private System.Windows.Forms.Label label37;
		private System.Windows.Forms.Button inactiveCursorColorButton;
		private System.Windows.Forms.TabPage tabPage6;
		private System.Windows.Forms.ListBox labelPositionsListBox;
		private System.Windows.Forms.ListBox labelTextsListBox;
		private System.Windows.Forms.ListBox labelTickMarksListBox;
		private System.Windows.Forms.ListBox labelPrioritiesListBox;
		private System.Windows.Forms.Label label38;
		private System.Windows.Forms.Label label39;
		private System.Windows.Forms.TextBox labelPositionTextBox;
		private System.Windows.Forms.TextBox labelTextTextBox;
		private System.Windows.Forms.ComboBox labelGridLineComboBox;
		private System.Windows.Forms.ComboBox labelTickMarkComboBox;
		private System.Windows.Forms.Label label40;
		private System.Windows.Forms.Label label41;
		private System.Windows.Forms.Label label42;
		private System.Windows.Forms.CheckBox labelPriorityCheckBox;
		private System.Windows.Forms.ComboBox labelAxisComboBox;
		private System.Windows.Forms.Button button7;
		private System.Windows.Forms.Button button8;
		private System.Windows.Forms.Button button9;
		private System.Windows.Forms.Button button10;
		private Pens pens;
		private System.Windows.Forms.ListBox labelGridLinesListBox;
		private System.Windows.Forms.Label label43;
		private System.Windows.Forms.TabPage tabPage7;
		private System.Windows.Forms.GroupBox groupBox9;


		private System.Windows.Forms.GroupBox groupBox10;
		private System.Windows.Forms.ComboBox dataCurveStyleComboBox;
		private System.Windows.Forms.Button dataCurveColorButton;
		private System.Windows.Forms.ComboBox dataCurveWidthComboBox;
		private System.Windows.Forms.Label label44;
		private System.Windows.Forms.Button button11;
		private System.Windows.Forms.Button button12;
		private System.Windows.Forms.Label label45;
		private System.Windows.Forms.ComboBox toleranceCurveWidthComboBox;
		private System.Windows.Forms.Button toleranceCurveColorButton;
		private System.Windows.Forms.ComboBox toleranceCurveStyleComboBox;
		private System.Windows.Forms.Button button13;
		private System.Windows.Forms.Button button14;

		/// <summary>
		/// Pen style lists for data and tolerance curves. The style, color and width handlers pass
		/// their values to them through SetLinestyle, SetLinecolor and SetLinewidth, and
		/// SavePenStyles rebuilds the curve collections from their entries.
		/// </summary>
		private LineStyleListBox dataCurveStylesListBox;

		private LineStyleListBox toleranceCurveStylesListBox;

		/// <summary>
		/// Row shared by the five label list boxes, which are kept index-aligned so row i in each
		/// describes the same label; -1 means no row is selected.
		/// </summary>
		private int selectedLabelIndex;

		private PenStyles dataCurvePenStyles;
		private System.Windows.Forms.TabPage tabPage8;
		private System.Windows.Forms.GroupBox groupBox11;
		private System.Windows.Forms.Button button15;
		private System.Windows.Forms.TextBox logoTextBox;
		private System.Windows.Forms.Button button16;
		private System.Windows.Forms.CheckBox textBoldCheckBox;
		private System.Windows.Forms.GroupBox groupBox12;
		private System.Windows.Forms.Button button17;
		private System.Windows.Forms.SaveFileDialog saveFileDialog;
		private System.Windows.Forms.Button button18;

		private PenStyles toleranceCurvePenStyles;
		/// <summary>
		/// Source of the random colors given to newly added curve styles.
		/// </summary>
		private System.Random random = new System.Random();
		private System.ComponentModel.Container components = null;
		/// <summary>
		/// Index used for both textDescriptorComboBox and textDescriptors. It is kept as a field so
		/// that LoadSettings, when rerun after a skin load, returns to the descriptor that was
		/// showing.
		/// </summary>
		private int selectedTextDescriptorIndex = 0;

		public PropertiesEditorDialog(IWindowsFormsEditorService editorService, Properties properties)
		{
			EditedProperties = properties;

			// Each shortcut is read once, here, from the owner of properties; the rest of the
			// dialog reaches the chart objects only through these fields.
			dynaPlot                = EditedProperties.owner;
			chart                   = EditedProperties.owner.Chart;
			plot                    = EditedProperties.owner.Plot;
			axes                    = EditedProperties.owner.Axes;
			textDescriptors         = EditedProperties.owner.Chart.TextDescriptor;
			pens                    = EditedProperties.owner.Plot.Pens;
			dataCurvePenStyles      = EditedProperties.owner.DataCurves.PenStyles;
			toleranceCurvePenStyles = EditedProperties.owner.ToleranceCurves.PenStyles;

			// InitializeComponent must run first, because LoadSettings writes into the controls it
			// creates.
			InitializeComponent();
			LoadSettings();
		}

		/// <summary>
		//    Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			// The designer components are released only on an explicit dispose; the base class
			// then disposes the form and its controls.
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}

		private void okButton_Click(
			object sender, System.EventArgs e)
		{
			// Settings are written before the result is set. If parsing a field throws,
			// DialogResult and Close are never reached, and the settings before that field stay
			// written.
			ApplySettings();

			DialogResult = System.Windows.Forms.DialogResult.OK;
			Close();
		}


		private void cancelButton_Click(
			object sender, System.EventArgs e)
		{
			// Closes without ApplySettings, so nothing in the controls is written; settings
			// already written with the Apply button stay in the chart objects, and a modal caller
			// sees DialogResult.Cancel.
			Close();
		}

		private void LoadSettings()
		{
			// Fills every tab from the cached objects, in the order ApplySettings later writes
			// them back; runs from the constructor and again after a skin is loaded.
			LoadLogo();
			LoadChartBorder();
			LoadPlotBorder();
			// Setting the index can raise axisComboBox's change handler, which saves only when
			// currentAxis is non-null. The next two lines then pick the X axis and load it
			// directly, which also covers an index already at 0 that raises no event.
			axisComboBox.SelectedIndex = 0;
			currentAxis = axes.XAxis;
			LoadAxis();
			System.Drawing.Text.InstalledFontCollection installedFonts =
			    new System.Drawing.Text.InstalledFontCollection();
			System.Drawing.FontFamily[] families = installedFonts.Families;
			int familyCount = families.Length;
			// The list is cleared first because this method reruns after each skin load, and it is
			// filled before LoadTextDescriptor sets fontNameComboBox.Text.
			fontNameComboBox.Items.Clear();
			for (int i = 0; i < familyCount; i++)
			{
				fontNameComboBox.Items.Add(families[i].Name);
			}

			// This may raise the descriptor combo's handler, which saves the descriptor currently
			// shown, if any; the lines after it load the descriptor at the kept index regardless.
			textDescriptorComboBox.SelectedIndex = selectedTextDescriptorIndex;
			currentTextDescriptor = textDescriptors[(TextDescriptorId)selectedTextDescriptorIndex];
			LoadTextDescriptor();
			LoadPens();

			// labelAxis is assigned only in labelAxisComboBox_SelectedIndexChanged, and LoadLabels
			// below dereferences it, so that handler must already have chosen the label axis.
			labelAxisComboBox.SelectedIndex = 0;
			LoadLabels();
			// LoadPenStyles also refills the style and width combo boxes, so their items are
			// rebuilt on every reload.
			LoadPenStyles();
		}

		private void ApplySettings()
		{
			// Only currentAxis, currentTextDescriptor and labelAxis are saved by this pass; other
			// axes and descriptors were saved when their combo boxes moved away from them. The
			// int.Parse and double.Parse calls inside throw on malformed text, and steps that ran
			// before the throw stay written.
			SaveLogo();
			SaveChartBorder();
			SavePlotBorder();
			SaveAxis();
			SaveTextDescriptor();
			SavePens();

			SaveLabels();

			SavePenStyles();
		}


		private void applyButton_Click(
			object sender, System.EventArgs e)
		{
			// Writes the settings without closing; a later Cancel does not undo them.
			ApplySettings();
		}

		private void LoadLogo()
		{
			logoTextBox.Text = dynaPlot.Logo;
		}


		private void SaveLogo()
		{
			dynaPlot.Logo = logoTextBox.Text;
		}


		private void logoBrowseButton_Click(
			object sender, System.EventArgs e)
		{
			// The dialog opens on the current logo path and replaces the text only on OK; the
			// control's logo changes only when SaveLogo runs.
			openFileDialog.FileName = logoTextBox.Text;
			openFileDialog.Filter = TextShifter.ShiftCharacters("", 1971901993);
			// FilterIndex counts from 1, so this preselects the filter's second entry.
			openFileDialog.FilterIndex = 2;
			openFileDialog.RestoreDirectory = true;
			if (openFileDialog.ShowDialog() == DialogResult.OK)
			{
				logoTextBox.Text = openFileDialog.FileName;
			}
		}


		private void saveSkinButton_Click(
			object sender, System.EventArgs e)
		{
			// SaveSkin writes the control's current state; edits that are still only in this
			// dialog's controls are not applied first.
			saveFileDialog.FileName = "";
			saveFileDialog.Filter = TextShifter.ShiftCharacters("", 788781061);
			saveFileDialog.FilterIndex = 1;
			saveFileDialog.RestoreDirectory = true;
			if (saveFileDialog.ShowDialog() == DialogResult.OK)
			{
				dynaPlot.SaveSkin(saveFileDialog.FileName);
			}
		}


		private void loadSkinButton_Click(
			object sender, System.EventArgs e)
		{
			openFileDialog.FileName = "";
			openFileDialog.Filter = TextShifter.ShiftCharacters("", 1803679560);
			openFileDialog.FilterIndex = 1;
			openFileDialog.RestoreDirectory = true;
			if (openFileDialog.ShowDialog() == DialogResult.OK)
			{
				dynaPlot.LoadSkin(openFileDialog.FileName);
				// LoadSettings refreshes every tab from the objects the skin just changed; without
				// it, the next Apply would write the old values shown in the controls back over
				// the skin.
				LoadSettings();
			}
		}


		private void aboutButton_Click(
			object sender, System.EventArgs e)
		{
			AboutForm2 aboutForm =
			    new AboutForm2();
			aboutForm.ShowDialog(this);
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Chart Features

		private void LoadChartBorder()
		{
			// Colors are kept in the buttons' BackColor until SaveChartBorder reads them back, and
			// numbers are shown in the invariant format so that SaveChartBorder's int.Parse with
			// the same format reads them back.
			chartBorderColorButton.BackColor = chart.Border.Color;
			chartBorderHighlightColorButton.BackColor = chart.Border.ColorHighlight;
			chartBackgroundColorButton.BackColor = chart.Background.Color;
			chartBitmapTextBox.Text = chart.Background.Bitmap;
			chartStretchBitmapCheckBox.Checked = chart.Background.StretchBitmap;
			chartTransparentCheckBox.Checked = chart.Background.Transparent;
			chartBorderMaxWidthTextBox.Text =
			    chart.Border.MaxWidth.ToString(
			        DrawingUtils.InvariantNumberFormat);
			chartBorderSizingFactorTextBox.Text = chart.Border.SizingFactor.ToString(
			                             DrawingUtils.InvariantNumberFormat);
			// Border types map to combo rows by numeric value, so the combo's item order must
			// follow BorderType's values; SaveChartBorder casts the row index back the same way.
			chartBorderTypeComboBox.SelectedIndex = (int)chart.Border.Type;
			chartBorderTypeHighlightComboBox.SelectedIndex = (int)chart.Border.TypeHighlight;
			chartBitmapTextBox.Text = chart.Background.Bitmap;
		}


		private void SaveChartBorder()
		{
			// Reverses LoadChartBorder. Max width and sizing factor must be whole numbers in the
			// invariant format: text such as 2.5 or an empty box makes int.Parse throw
			// FormatException, which stops ApplySettings at this step.
			chart.Border.Color = chartBorderColorButton.BackColor;
			chart.Border.ColorHighlight = chartBorderHighlightColorButton.BackColor;
			chart.Background.Color = chartBackgroundColorButton.BackColor;
			chart.Background.Bitmap = chartBitmapTextBox.Text;
			chart.Background.StretchBitmap = chartStretchBitmapCheckBox.Checked;
			chart.Background.Transparent = chartTransparentCheckBox.Checked;
			chart.Border.MaxWidth = int.Parse(chartBorderMaxWidthTextBox.Text,
			                                  DrawingUtils.InvariantNumberFormat);
			chart.Border.SizingFactor = int.Parse(chartBorderSizingFactorTextBox.Text,
			                                      DrawingUtils.InvariantNumberFormat);
			chart.Border.Type = (BorderType)chartBorderTypeComboBox.SelectedIndex;
			chart.Border.TypeHighlight = (BorderType)chartBorderTypeHighlightComboBox.SelectedIndex;
			chart.Background.Bitmap = chartBitmapTextBox.Text;
		}


		private void chartBorderColorButton_Click(
			object sender, System.EventArgs e)
		{
			// Every color button follows this pattern. The shared colorDialog opens on the
			// button's current BackColor, only OK replaces it, and the chart object is not touched
			// until the matching Save method runs.
			colorDialog.Color = chartBorderColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				chartBorderColorButton.BackColor = colorDialog.Color;
			}
		}


		private void chartBackgroundColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = chartBackgroundColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				chartBackgroundColorButton.BackColor = colorDialog.Color;
			}
		}


		private void chartBorderHighlightColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = chartBorderHighlightColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				chartBorderHighlightColorButton.BackColor = colorDialog.Color;
			}
		}


		private void chartBitmapBrowseButton_Click(
			object sender, System.EventArgs e)
		{
			// Only the path text changes here; SaveChartBorder later copies it into
			// chart.Background.Bitmap.
			openFileDialog.FileName = chartBitmapTextBox.Text;
			openFileDialog.Filter = TextShifter.ShiftCharacters("", 1650644493);
			openFileDialog.FilterIndex = 2;
			openFileDialog.RestoreDirectory = true;
			if (openFileDialog.ShowDialog() == DialogResult.OK)
			{
				chartBitmapTextBox.Text = openFileDialog.FileName;
			}
		}




		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Plot

		private void plotBitmapBrowseButton_Click(
			object sender, System.EventArgs e)
		{
			// Same as the chart bitmap browse, but for the plot background; SavePlotBorder copies
			// the text into plot.Background.Bitmap.
			openFileDialog.FileName = plotBitmapTextBox.Text;
			openFileDialog.Filter = TextShifter.ShiftCharacters("", 1215179712);
			openFileDialog.FilterIndex = 2;
			openFileDialog.RestoreDirectory = true;
			if (openFileDialog.ShowDialog() == DialogResult.OK)
			{
				plotBitmapTextBox.Text = openFileDialog.FileName;
			}
		}


		private void plotBackgroundColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = plotBackgroundColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				plotBackgroundColorButton.BackColor = colorDialog.Color;
			}
		}


		private void plotBorderColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = plotBorderColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				plotBorderColorButton.BackColor = colorDialog.Color;
			}
		}



		private void LoadPlotBorder()
		{
			// Uses the same mapping as LoadChartBorder for the plot, except that the plot border
			// has no highlight color and no highlight type.
			plotBorderColorButton.BackColor = plot.Border.Color;
			plotBackgroundColorButton.BackColor = plot.Background.Color;
			plotBitmapTextBox.Text = plot.Background.Bitmap;
			plotStretchBitmapCheckBox.Checked = plot.Background.StretchBitmap;
			plotTransparentCheckBox.Checked = plot.Background.Transparent;
			plotBorderMaxWidthTextBox.Text = plot.Border.MaxWidth.ToString(
			                             DrawingUtils.InvariantNumberFormat);
			plotBorderSizingFactorTextBox.Text = plot.Border.SizingFactor.ToString(
			                             DrawingUtils.InvariantNumberFormat);
			plotBorderTypeComboBox.SelectedIndex = (int)plot.Border.Type;
			plotBitmapTextBox.Text = plot.Background.Bitmap;
		}




		private void SavePlotBorder()
		{
			// Reverses LoadPlotBorder, with the same int.Parse rules for max width and sizing
			// factor.
			plot.Border.Color = plotBorderColorButton.BackColor;
			plot.Background.Color = plotBackgroundColorButton.BackColor;
			plot.Background.Bitmap = plotBitmapTextBox.Text;
			plot.Background.StretchBitmap = plotStretchBitmapCheckBox.Checked;
			plot.Background.Transparent = plotTransparentCheckBox.Checked;
			plot.Border.MaxWidth = int.Parse(plotBorderMaxWidthTextBox.Text,
			                                 DrawingUtils.InvariantNumberFormat);
			plot.Border.SizingFactor = int.Parse(plotBorderSizingFactorTextBox.Text,
			                                     DrawingUtils.InvariantNumberFormat);
			plot.Border.Type = (BorderType)plotBorderTypeComboBox.SelectedIndex;
			plot.Background.Bitmap = plotBitmapTextBox.Text;
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Axis Features

		private void LoadAxis()
		{
			axisVisibleCheckBox.Checked = currentAxis.Visible;
			labelsCenterAlignedCheckBox.Checked = currentAxis.LabelsCenterAligned;
			tickMarksCheckBox.Checked = currentAxis.TickMarks;
			// Setting the annotation index can raise annotationComboBox's handler, which switches
			// between date pickers and text boxes. UpdateRange is also called at the end, because
			// no event fires when the index is unchanged.
			annotationComboBox.SelectedIndex = (int)currentAxis.Annotation;
			scaleTypeComboBox.SelectedIndex = (int)currentAxis.ScaleType;
			gridTypeComboBox.SelectedIndex = (int)currentAxis.GridType;
			// Newlines in TimeFormat are shown as lineBreakMark in the text box and turned back
			// into newlines by SaveAxis; when the mark is empty the format passes through
			// unchanged.
			string lineBreakMark = TextShifter.ShiftCharacters("", 661260471);
			timeFormatTextBox.Text = (lineBreakMark.Length == 0) ? currentAxis.TimeFormat : currentAxis.TimeFormat.Replace(
			                             "\n", lineBreakMark);
			UpdateRange();
		}



		private void SaveAxis()
		{
			// Row 3 of the annotation combo is the one treated as time-based, the same test that
			// UpdateRange and the annotation handler use.
			bool isTimeAnnotation = (annotationComboBox.SelectedIndex == 3);
			if (isTimeAnnotation)
			{
				// Dividing ticks by the double TicksPerDay gives days with the fraction kept: a
				// picker value of 1,296,000,000,000 ticks stores 1.5.
				currentAxis.From = fromDateTimePicker.Value.Ticks / TicksPerDay;
				currentAxis.To = toDateTimePicker.Value.Ticks / TicksPerDay;
			}
			else
			{
				// Other annotations take the range as plain invariant-format numbers, and
				// double.Parse throws on text it cannot read.
				currentAxis.From = double.Parse(
				                       fromTextBox.Text, DrawingUtils.InvariantNumberFormat);
				currentAxis.To = double.Parse(toTextBox.Text,
				                              DrawingUtils.InvariantNumberFormat);
			}
			currentAxis.Annotation = (AnnotationType)annotationComboBox.SelectedIndex;
			currentAxis.ScaleType = (ScaleType)scaleTypeComboBox.SelectedIndex;
			currentAxis.Visible = axisVisibleCheckBox.Checked;
			currentAxis.LabelsCenterAligned = labelsCenterAlignedCheckBox.Checked;
			currentAxis.TickMarks = tickMarksCheckBox.Checked;
			currentAxis.GridType = (GridType)gridTypeComboBox.SelectedIndex;
			// The empty check is needed here because String.Replace throws ArgumentException when
			// the value to be replaced is empty.
			string lineBreakMark = TextShifter.ShiftCharacters("", 544701744);
			currentAxis.TimeFormat = (lineBreakMark.Length == 0) ? timeFormatTextBox.Text : timeFormatTextBox.Text.Replace(
			                             lineBreakMark, "\n");
		}

		private void UpdateRange()
		{
			// Shows currentAxis's stored From and To, not what is typed in the range boxes, in
			// whichever pair of controls the annotation row selects.
			bool isTimeAnnotation = (annotationComboBox.SelectedIndex == 3);
			if (!isTimeAnnotation)
			{
				fromTextBox.Text = currentAxis.From.ToString(
				                       DrawingUtils.InvariantNumberFormat);
				toTextBox.Text = currentAxis.To.ToString(
				                     DrawingUtils.InvariantNumberFormat);
			}
			else
			{
				// Days become ticks: 1.5 days gives 1.5 × 864,000,000,000 = 1,296,000,000,000
				// ticks.
				long fromTicks = (long)(currentAxis.From * TicksPerDay);
				long toTicks = (long)(currentAxis.To * TicksPerDay);
				// Both values are clamped to the range DateTimePicker supports, because assigning
				// a Value outside it throws.
				if (fromTicks < System.Windows.Forms.DateTimePicker.MinDateTime.Ticks)
				{
					fromTicks = System.Windows.Forms.DateTimePicker.MinDateTime.Ticks;
				}
				if (fromTicks > System.Windows.Forms.DateTimePicker.MaxDateTime.Ticks)
				{
					fromTicks = System.Windows.Forms.DateTimePicker.MaxDateTime.Ticks;
				}

				if (toTicks < System.Windows.Forms.DateTimePicker.MinDateTime.Ticks)
				{
					toTicks = System.Windows.Forms.DateTimePicker.MinDateTime.Ticks;
				}
				if (toTicks > System.Windows.Forms.DateTimePicker.MaxDateTime.Ticks)
				{
					toTicks = System.Windows.Forms.DateTimePicker.MaxDateTime.Ticks;
				}

				// CustomFormat only takes effect while Format is Custom.
				fromDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
				toDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
				fromDateTimePicker.CustomFormat =
				    TextShifter.ShiftCharacters("", 986057638);
				toDateTimePicker.CustomFormat =
				    TextShifter.ShiftCharacters("", 851112049);

				fromDateTimePicker.Value = new DateTime(fromTicks);
				toDateTimePicker.Value = new DateTime(toTicks);
			}
		}


		private void axisComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// The axis being left is saved before switching.
			if (currentAxis != null)
			{
				SaveAxis();
			}
			// Rows 1 and 2 pick the Y and Y1 axes; any other index, including -1, falls back to
			// the X axis.
			switch (axisComboBox.SelectedIndex)
			{
			case 1:
				currentAxis = axes.YAxis;
				break;

			case 2:
				currentAxis = axes.Y1Axis;
				break;

			default:
				currentAxis = axes.XAxis;
				break;
			}
			LoadAxis();
		}

		private void annotationComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// Row 3 shows the date pickers and enables the time format box, and every other row
			// shows the numeric boxes. UpdateRange then refills the visible pair from currentAxis,
			// replacing any range text not yet saved.
			bool isTimeAnnotation = (annotationComboBox.SelectedIndex == 3);
			fromDateTimePicker.Visible = isTimeAnnotation;
			toDateTimePicker.Visible = isTimeAnnotation;
			timeFormatTextBox.Enabled = isTimeAnnotation;
			fromTextBox.Visible = !isTimeAnnotation;
			toTextBox.Visible = !isTimeAnnotation;
			UpdateRange();
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Text descriptors

		private void SaveTextDescriptor()
		{
			// Orientation, font sizes and sizing factor must be whole invariant-format numbers, or
			// int.Parse throws. The font name comes from the combo's Text, so a typed name that is
			// not in the installed list is stored as typed.
			currentTextDescriptor.Orientation = int.Parse(orientationTextBox.Text,
			                                              DrawingUtils.InvariantNumberFormat);
			currentTextDescriptor.TextColor = textColorButton.BackColor;
			currentTextDescriptor.BackgroundColor = textBackgroundColorButton.BackColor;
			currentTextDescriptor.MinFontSize = int.Parse(minFontSizeTextBox.Text,
			                                              DrawingUtils.InvariantNumberFormat);
			currentTextDescriptor.MaxFontSize = int.Parse(maxFontSizeTextBox.Text,
			                                              DrawingUtils.InvariantNumberFormat);
			currentTextDescriptor.SizingFactor = int.Parse(textSizingFactorTextBox.Text,
			                                               DrawingUtils.InvariantNumberFormat);
			currentTextDescriptor.BackgroundTransparent = textBackgroundTransparentCheckBox.Checked;
			currentTextDescriptor.Visible = textVisibleCheckBox.Checked;
			currentTextDescriptor.Bold = textBoldCheckBox.Checked;
			currentTextDescriptor.FontName = fontNameComboBox.Text;
			currentTextDescriptor.Text = descriptorTextTextBox.Text;
		}

		private void LoadTextDescriptor()
		{
			// Fills the Text tab from currentTextDescriptor; descriptorTextTextBox is filled even
			// when the combo handler has disabled it.
			orientationTextBox.Text = currentTextDescriptor.Orientation.ToString(
			                              DrawingUtils.InvariantNumberFormat);
			textColorButton.BackColor = currentTextDescriptor.TextColor;
			textBackgroundColorButton.BackColor = currentTextDescriptor.BackgroundColor;
			descriptorTextTextBox.Text = currentTextDescriptor.Text;
			minFontSizeTextBox.Text = currentTextDescriptor.MinFontSize.ToString(
			                              DrawingUtils.InvariantNumberFormat);
			maxFontSizeTextBox.Text = currentTextDescriptor.MaxFontSize.ToString(
			                              DrawingUtils.InvariantNumberFormat);
			textSizingFactorTextBox.Text = currentTextDescriptor.SizingFactor.ToString(
			                                   DrawingUtils.InvariantNumberFormat);
			textBackgroundTransparentCheckBox.Checked = currentTextDescriptor.BackgroundTransparent;
			textVisibleCheckBox.Checked = currentTextDescriptor.Visible;
			textBoldCheckBox.Checked = currentTextDescriptor.Bold;
			fontNameComboBox.Text = currentTextDescriptor.FontName;
		}

		private void textColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = textColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				textColorButton.BackColor = colorDialog.Color;
			}
		}

		private void textBackgroundColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = textBackgroundColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				textBackgroundColorButton.BackColor = colorDialog.Color;
			}
		}

		private void textDescriptorComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// currentTextDescriptor is null only before the first load, when there is nothing to
			// save yet.
			if (currentTextDescriptor != null)
			{
				SaveTextDescriptor();
			}
			selectedTextDescriptorIndex = textDescriptorComboBox.SelectedIndex;
			currentTextDescriptor = textDescriptors[(TextDescriptorId)selectedTextDescriptorIndex];
			// Descriptors from index 7 up get a disabled text box. SaveTextDescriptor still writes
			// the box's text, so their Text goes back as it was loaded.
			if (selectedTextDescriptorIndex >= 7)
			{
				descriptorTextTextBox.Enabled = false;
			}
			else
			{
				descriptorTextTextBox.Enabled = true;
			}
			LoadTextDescriptor();
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Grid and cursor pens

		private void LoadPens()
		{
			// Each of the six grid pens gets color, width and style controls, while the two cursor
			// pens get only a color button.
			xMajorColorButton.BackColor = pens.XMajor.Color;
			xMinorColorButton.BackColor = pens.XMinor.Color;
			yMajorColorButton.BackColor = pens.YMajor.Color;
			yMinorColorButton.BackColor = pens.YMinor.Color;
			y1MajorColorButton.BackColor = pens.Y1Major.Color;
			y1MinorColorButton.BackColor = pens.Y1Minor.Color;
			activeCursorColorButton.BackColor = pens.ActiveCursor.Color;
			inactiveCursorColorButton.BackColor = pens.InactiveCursor.Color;
			xMajorWidthTextBox.Text = pens.XMajor.Width.ToString(DrawingUtils.InvariantNumberFormat);
			xMinorWidthTextBox.Text = pens.XMinor.Width.ToString(DrawingUtils.InvariantNumberFormat);
			yMajorWidthTextBox.Text = pens.YMajor.Width.ToString(DrawingUtils.InvariantNumberFormat);
			yMinorWidthTextBox.Text = pens.YMinor.Width.ToString(DrawingUtils.InvariantNumberFormat);
			y1MajorWidthTextBox.Text = pens.Y1Major.Width.ToString(DrawingUtils.InvariantNumberFormat);
			y1MinorWidthTextBox.Text = pens.Y1Minor.Width.ToString(DrawingUtils.InvariantNumberFormat);
			// Style combos are indexed by the numeric value of LineStyle, and SavePens casts the
			// row back the same way.
			xMajorStyleComboBox.SelectedIndex = (int)pens.XMajor.Style;
			xMinorStyleComboBox.SelectedIndex = (int)pens.XMinor.Style;
			yMajorStyleComboBox.SelectedIndex = (int)pens.YMajor.Style;
			yMinorStyleComboBox.SelectedIndex = (int)pens.YMinor.Style;
			y1MajorStyleComboBox.SelectedIndex = (int)pens.Y1Major.Style;
			y1MinorStyleComboBox.SelectedIndex = (int)pens.Y1Minor.Style;
		}

		private void SavePens()
		{
			// Reverses LoadPens; widths must parse as whole invariant-format numbers or int.Parse
			// throws.
			pens.XMajor.Color = xMajorColorButton.BackColor;
			pens.XMinor.Color = xMinorColorButton.BackColor;
			pens.YMajor.Color = yMajorColorButton.BackColor;
			pens.YMinor.Color = yMinorColorButton.BackColor;
			pens.Y1Major.Color = y1MajorColorButton.BackColor;
			pens.Y1Minor.Color = y1MinorColorButton.BackColor;
			pens.ActiveCursor.Color = activeCursorColorButton.BackColor;
			pens.InactiveCursor.Color = inactiveCursorColorButton.BackColor;
			pens.XMajor.Width = int.Parse(xMajorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.XMinor.Width = int.Parse(xMinorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.YMajor.Width = int.Parse(yMajorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.YMinor.Width = int.Parse(yMinorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.Y1Major.Width = int.Parse(y1MajorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.Y1Minor.Width = int.Parse(y1MinorWidthTextBox.Text, DrawingUtils.InvariantNumberFormat);
			pens.XMajor.Style = (LineStyle)xMajorStyleComboBox.SelectedIndex;
			pens.XMinor.Style = (LineStyle)xMinorStyleComboBox.SelectedIndex;
			pens.YMajor.Style = (LineStyle)yMajorStyleComboBox.SelectedIndex;
			pens.YMinor.Style = (LineStyle)yMinorStyleComboBox.SelectedIndex;
			pens.Y1Major.Style = (LineStyle)y1MajorStyleComboBox.SelectedIndex;
			pens.Y1Minor.Style = (LineStyle)y1MinorStyleComboBox.SelectedIndex;
		}

		private void xMajorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = xMajorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				xMajorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void xMinorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = xMinorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				xMinorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void yMajorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = yMajorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				yMajorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void yMinorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = yMinorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				yMinorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void y1MajorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = y1MajorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				y1MajorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void y1MinorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = y1MinorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				y1MinorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void activeCursorColorButton_Click(
			object sender, System.EventArgs e)
		{
			// Cursor pens have only a color here; their width and style are neither shown nor
			// saved.
			colorDialog.Color = activeCursorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				activeCursorColorButton.BackColor = colorDialog.Color;
			}
		}

		private void inactiveCursorColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = inactiveCursorColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				inactiveCursorColorButton.BackColor = colorDialog.Color;
			}
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// Axis labels

		private void LoadLabels()
		{
			// All five boxes are rebuilt from labelAxis.Labels in step. Texts and positions are
			// stored as strings, grid lines and tick marks as enum values, and priorities as
			// bools, which are the types SaveLabels casts them back to.
			labelTextsListBox.Items.Clear();
			labelPositionsListBox.Items.Clear();
			labelGridLinesListBox.Items.Clear();
			labelTickMarksListBox.Items.Clear();
			labelPrioritiesListBox.Items.Clear();
			// -1 keeps ShowSelectedLabel from indexing into the boxes while they are empty.
			selectedLabelIndex = -1;
			int labelCount = labelAxis.Labels.Count;
			for (int i = 0; i < labelCount; i++)
			{
				labelTextsListBox.Items.Add(labelAxis.Labels[i].Text);
				labelPositionsListBox.Items.Add(labelAxis.Labels[i].Position.ToString(
				                                    DrawingUtils.InvariantNumberFormat));
				labelGridLinesListBox.Items.Add(labelAxis.Labels[i].Gridline);
				labelTickMarksListBox.Items.Add(labelAxis.Labels[i].TickMark);
				labelPrioritiesListBox.Items.Add(labelAxis.Labels[i].Priority);
			}
			// With at least one label, the first row is shown in the editors and highlighted in
			// every box.
			if (labelCount != 0)
			{
				selectedLabelIndex = 0;
				ShowSelectedLabel();
				SelectLabelRow();
				ShowSelectedLabel();
			}
		}

		private void labelAxisComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// The labels of the axis being left are saved before the boxes are refilled; labelAxis
			// is null only before the first selection.
			if (labelAxis != null)
			{
				SaveLabels();
			}
			switch (labelAxisComboBox.SelectedIndex)
			{
			case 0:
				labelAxis = EditedProperties.owner.Axes.XAxis;
				break;

			case 1:
				labelAxis = EditedProperties.owner.Axes.YAxis;
				break;

			case 2:
				labelAxis = EditedProperties.owner.Axes.Y1Axis;
				break;

			default:
				// An unknown row clears labelAxis and leaves the boxes as they are.
				labelAxis = null;
				break;
			}
			if (labelAxis != null)
			{
				LoadLabels();
			}
		}

		private string PriorityToString(bool priority)
		{
			// Returns one of two strings from TextShifter, for false and for true. Callers treat
			// an empty result as a cue to use the bool directly, and otherwise read it back with
			// StringToPriority.
			if (!priority)
			{
				return TextShifter.ShiftCharacters("", 796364851);
			}
			return TextShifter.ShiftCharacters("", 570423204);
		}

		private bool StringToPriority(string text)
		{
			// True only when the first character is '1'. An empty string would throw
			// IndexOutOfRangeException, which is why callers check the length first.
			return (text[0] == '1');
		}

		private GridLine ParseGridLine(string text)
		{
			// Text is matched against the names of None, Minor and Major, and the array position
			// is returned cast to GridLine, so the array order must match the enum's numeric
			// values; unmatched text gives None.
			string[] names = {
			                     GridLine.None.ToString(DrawingUtils.InvariantNumberFormat),
			                     GridLine.Minor.ToString(DrawingUtils.InvariantNumberFormat),
			                     GridLine.Major.ToString(DrawingUtils.InvariantNumberFormat)
			                 };
			for (short i = 0; i < names.GetLength(0); i++)
			{
				if (text.Equals(names[i]))
				{
					return (GridLine)i;
				}
			}
			return GridLine.None;
		}


		private TickMark ParseTickMark(string text)
		{
			// Four names, with value 2 taken by number, are matched the same way: position i is
			// returned as TickMark i, and unmatched text gives None.
			string[] names = { TickMark.None.ToString(),
			                   TickMark.Short.ToString(),
			                   ((TickMark)2).ToString(), TickMark.Long.ToString()
			                 };
			for (short i = 0; i < names.GetLength(0); i++)
			{
				if (text.Equals(names[i]))
				{
					return (TickMark)i;
				}
			}
			return TickMark.None;
		}



		private void labelApplyButton_Click(
			object sender, System.EventArgs e)
		{
			// Writes the editor fields into the selected row, then re-highlights that row in every
			// box.
			SaveLabelEdits();
			if (selectedLabelIndex >= 0)
			{
				SelectLabelRow();
			}
		}

		internal void SaveLabelEdits()
		{
			string text = labelTextTextBox.Text;
			string position = labelPositionTextBox.Text;
			string gridLine = labelGridLineComboBox.Text;
			string tickMark = labelTickMarkComboBox.Text;
			bool priority = labelPriorityCheckBox.Checked;
			// The position is parsed only to check it: non-numeric text throws FormatException
			// before any box is changed.
			double.Parse(position, DrawingUtils.InvariantNumberFormat);
			// There is nothing to update when no row is selected or the boxes are empty.
			if (selectedLabelIndex < 0 || labelTextsListBox.Items.Count <= 0)
			{
				return;
			}

			if ((string)labelTextsListBox.Items[selectedLabelIndex] != text)
			{
				labelTextsListBox.Items[selectedLabelIndex] = text;
			}

			if ((string)labelPositionsListBox.Items[selectedLabelIndex] != position)
			{
				labelPositionsListBox.Items[selectedLabelIndex] = position;
			}

			if ((bool)labelPrioritiesListBox.Items[selectedLabelIndex] != priority)
			{
				labelPrioritiesListBox.Items[selectedLabelIndex] = priority;
			}

			// Grid line and tick mark are compared by name and stored back as parsed enums, so the
			// row keeps the types SaveLabels casts to.
			if (labelGridLinesListBox.Items[selectedLabelIndex].ToString() != gridLine)
			{
				labelGridLinesListBox.Items[selectedLabelIndex] = ParseGridLine(gridLine);
			}

			if (labelTickMarksListBox.Items[selectedLabelIndex].ToString() != tickMark)
			{
				labelTickMarksListBox.Items[selectedLabelIndex] = ParseTickMark(tickMark);
			}
		}

		private void labelDeleteButton_Click(
			object sender, System.EventArgs e)
		{
			if (selectedLabelIndex >= 0)
			{
				// The index is copied to a local because removing the selected item can raise the
				// boxes' SelectedIndexChanged handlers, which overwrite selectedLabelIndex.
				int index = selectedLabelIndex;
				labelTextsListBox.Items.RemoveAt(index);
				labelPositionsListBox.Items.RemoveAt(index);
				labelPrioritiesListBox.Items.RemoveAt(index);
				labelGridLinesListBox.Items.RemoveAt(index);
				labelTickMarksListBox.Items.RemoveAt(index);
				// Deleting the last row moves the selection up: with 3 rows, deleting row 2 leaves
				// 2 rows and selects row 1. Deleting the only row leaves -1, which both
				// SelectLabelRow and ShowSelectedLabel skip.
				if (index >= labelTextsListBox.Items.Count)
				{
					index--;
				}

				selectedLabelIndex = index;
				SelectLabelRow();
				ShowSelectedLabel();
			}
		}

		private void SelectLabelRow()
		{
			// Each assignment can raise that box's handler, which calls back here with the same
			// index. Setting an unchanged SelectedIndex raises no further event, so the chain
			// ends.
			if (labelPositionsListBox.Items.Count > 0)
			{
				labelPositionsListBox.SelectedIndex = selectedLabelIndex;
				labelTextsListBox.SelectedIndex = selectedLabelIndex;
				labelPrioritiesListBox.SelectedIndex = selectedLabelIndex;
				labelTickMarksListBox.SelectedIndex = selectedLabelIndex;
				labelGridLinesListBox.SelectedIndex = selectedLabelIndex;
			}
		}

		private void ShowSelectedLabel()
		{
			if (selectedLabelIndex >= 0)
			{
				int foundIndex;
				labelPositionTextBox.Text = (string)labelPositionsListBox.Items[selectedLabelIndex];
				labelTextTextBox.Text = (string)labelTextsListBox.Items[selectedLabelIndex];
				// Priority goes through PriorityToString and StringToPriority, unless that string
				// is empty, in which case the stored bool is used as it is.
				string priorityText = PriorityToString((bool)labelPrioritiesListBox.Items[selectedLabelIndex]);
				labelPriorityCheckBox.Checked = (priorityText.Length == 0) ? (bool)labelPrioritiesListBox.Items[selectedLabelIndex] : StringToPriority(priorityText);
				// FindString picks an item whose text starts with the stored name; if none matches
				// it returns -1, which clears the combo's selection.
				foundIndex = labelGridLineComboBox.FindString(
				    labelGridLinesListBox.Items[selectedLabelIndex].ToString(), 0);
				labelGridLineComboBox.SelectedIndex = foundIndex;
				foundIndex =
				    labelTickMarkComboBox.FindString(labelTickMarksListBox.Items[selectedLabelIndex].ToString(), 0);
				labelTickMarkComboBox.SelectedIndex = foundIndex;
			}
		}

		private void labelAddButton_Click(
			object sender, System.EventArgs e)
		{
			// Appends a new row built from the editor fields and selects it. The position text is
			// not checked here; SaveLabels later parses every position with double.Parse.
			string text = labelTextTextBox.Text;
			string position = labelPositionTextBox.Text;
			string gridLine = labelGridLineComboBox.Text;
			string tickMark = labelTickMarkComboBox.Text;
			string priority = PriorityToString(
			                      labelPriorityCheckBox.Checked);
			labelTextsListBox.Items.Add(text);
			labelPositionsListBox.Items.Add(position);
			labelGridLinesListBox.Items.Add(ParseGridLine(gridLine));
			labelTickMarksListBox.Items.Add(ParseTickMark(tickMark));
			labelPrioritiesListBox.Items.Add((priority.Length == 0) ? labelPriorityCheckBox.Checked : StringToPriority(priority));
			selectedLabelIndex = labelTextsListBox.Items.Count - 1;
			SelectLabelRow();
		}


		private void labelInsertButton_Click(
			object sender, System.EventArgs e)
		{
			string text = labelTextTextBox.Text;
			string position = labelPositionTextBox.Text;
			string gridLine = labelGridLineComboBox.Text;
			string tickMark = labelTickMarkComboBox.Text;
			string priority = PriorityToString(
			                      labelPriorityCheckBox.Checked);
			// The new row is inserted before the selected row, or at the top when none is
			// selected. selectedLabelIndex keeps its value, so it now points at the new row: with
			// row 1 selected, the new row becomes 1 and the old row 1 moves to 2.
			if (selectedLabelIndex < 0)
			{
				selectedLabelIndex = 0;
			}

			labelTextsListBox.Items.Insert(selectedLabelIndex, text);
			labelPositionsListBox.Items.Insert(selectedLabelIndex, position);
			labelGridLinesListBox.Items.Insert(selectedLabelIndex, ParseGridLine(gridLine));
			labelTickMarksListBox.Items.Insert(selectedLabelIndex, ParseTickMark(tickMark));
			labelPrioritiesListBox.Items.Insert(selectedLabelIndex, (priority.Length == 0) ? labelPriorityCheckBox.Checked : StringToPriority(priority));
			SelectLabelRow();
		}

		private void SaveLabels()
		{
			// Replaces every label of labelAxis with the rows of the boxes, in order; each cast
			// relies on the types that LoadLabels and the edit handlers put into the boxes.
			labelAxis.Labels.Clear();
			for (int index = 0; index < labelTextsListBox.Items.Count; index++)
			{
				string text = (string)labelTextsListBox.Items[index];
				Label label = labelAxis.Labels
				              .Add(text, double.Parse((string)labelPositionsListBox.Items[index],
				                                      DrawingUtils.InvariantNumberFormat));
				label.Gridline = (GridLine)
				                 labelGridLinesListBox.Items[index];
				label.TickMark = (TickMark)
				                 labelTickMarksListBox.Items[index];
				label.Priority = (bool)labelPrioritiesListBox.Items[index];
			}
		}


		private void labelPositionsListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// All five boxes share this pattern: the clicked box's index becomes the shared row,
			// which is then selected in the others and shown in the editors.
			selectedLabelIndex = labelPositionsListBox.SelectedIndex;
			SelectLabelRow();
			ShowSelectedLabel();
		}


		private void labelTextsListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			selectedLabelIndex = labelTextsListBox.SelectedIndex;
			SelectLabelRow();
			ShowSelectedLabel();
		}

		private void labelGridLinesListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			selectedLabelIndex = labelGridLinesListBox.SelectedIndex;
			SelectLabelRow();
			ShowSelectedLabel();
		}


		private void labelTickMarksListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			selectedLabelIndex = labelTickMarksListBox.SelectedIndex;
			SelectLabelRow();
			ShowSelectedLabel();
		}


		private void labelPrioritiesListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			selectedLabelIndex = labelPrioritiesListBox.SelectedIndex;
			SelectLabelRow();
			ShowSelectedLabel();
		}

		// ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
		// data curve features

		private void LoadPenStyles()
		{
			dataCurveStyleComboBox.Items.Clear();
			toleranceCurveStyleComboBox.Items.Clear();
			dataCurveWidthComboBox.Items.Clear();
			toleranceCurveWidthComboBox.Items.Clear();
			// Combo row i holds the LineStyle i steps after Solid, up to value 13. The style
			// handlers cast SelectedIndex straight back to LineStyle, so rows and values line up
			// only while Solid is value 0.
			for (LineStyle style = LineStyle.Solid; (int)style <= 13; style++)
			{
				dataCurveStyleComboBox.Items.Add(style.ToString());
				toleranceCurveStyleComboBox.Items.Add(style.ToString());
			}
			// Widths 1 to 10 are stored as ints, so a width's row index is width minus 1: width 3
			// sits at row 2.
			for (int width = 1; width <= 10; width++)
			{
				dataCurveWidthComboBox.Items.Add(width);
				toleranceCurveWidthComboBox.Items.Add(width);
			}

			// Each curve style is inserted at its own position, and the first entry is selected
			// when there is one.
			dataCurveStylesListBox.Items.Clear();
			for (int i = 0; i < dataCurvePenStyles.Count; i++)
			{
				dataCurveStylesListBox.Insert(
				    i, dataCurvePenStyles[i].Color,
				    dataCurvePenStyles[i].Style,
				    dataCurvePenStyles[i].Width);
			}
			if (dataCurvePenStyles.Count > 0)
			{
				dataCurveStylesListBox.SetSelected(0, true);
			}

			toleranceCurveStylesListBox.Items.Clear();
			for (int i = 0; i < toleranceCurvePenStyles.Count; i++)
			{
				toleranceCurveStylesListBox.Insert(
				    i, toleranceCurvePenStyles[i].Color,
				    toleranceCurvePenStyles[i].Style,
				    toleranceCurvePenStyles[i].Width);
			}
			if (toleranceCurvePenStyles.Count > 0)
			{
				toleranceCurveStylesListBox.SetSelected(0, true);
			}
		}

		private void SavePenStyles()
		{
			// Both collections are cleared and refilled from the list entries in order.
			dataCurvePenStyles.Clear();
			for (int i = 0;
			        i < dataCurveStylesListBox.Items.Count; i++)
			{
				// Color, style and width are read through GetStyle's ref arguments, which C#
				// requires to be assigned first; these are the starting values.
				System.Drawing.Color color = System.Drawing.Color.White;
				LineStyle style = LineStyle.Solid;
				int width = 1;
				dataCurveStylesListBox.GetStyle(i, ref color, ref style, ref width);
				dataCurvePenStyles.Add(color, style, width);
			}
			toleranceCurvePenStyles.Clear();
			for (int i = 0;
			        i < toleranceCurveStylesListBox.Items.Count; i++)
			{
				System.Drawing.Color color = System.Drawing.Color.White;
				LineStyle style = LineStyle.Solid;
				int width = 1;
				toleranceCurveStylesListBox.GetStyle(i, ref color, ref style, ref width);
				toleranceCurvePenStyles.Add(color, style, width);
			}
		}


		private void deleteDataCurveButton_Click(
			object sender, System.EventArgs e)
		{
			dataCurveStylesListBox.DeleteSelected();
		}


		private void dataCurveStyleComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			dataCurveStylesListBox.SetLinestyle(
			    (LineStyle)dataCurveStyleComboBox.SelectedIndex);
			// Refresh repaints the form and its child controls, so the list shows the new style.
			Refresh();
		}


		private void dataCurveStylesListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// Copies the selected entry into the editing controls, with width 1 mapped to row 0.
			// Setting these combos can raise their handlers, which pass the same values back to
			// the list.
			System.Drawing.Color color = System.Drawing.Color.Black;
			LineStyle style = LineStyle.Solid;
			int width = 1;
			dataCurveStylesListBox.GetSelection(ref color, ref style, ref width);
			dataCurveStyleComboBox.SelectedIndex = (int)style;
			dataCurveColorButton.BackColor = color;
			dataCurveWidthComboBox.SelectedIndex = width - 1;
		}


		private void dataCurveColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = dataCurveColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				dataCurveColorButton.BackColor = colorDialog.Color;
				// Besides showing the chosen color on the button, this passes it to the list
				// through SetLinecolor.
				dataCurveStylesListBox.SetLinecolor(colorDialog.Color);
			}
		}


		private void dataCurveWidthComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// SelectedItem is the boxed int that LoadPenStyles added, so it is unboxed rather than
			// derived from the index.
			dataCurveStylesListBox.SetLinewidth((int)dataCurveWidthComboBox.SelectedItem);
		}

		private void addDataCurveButton_Click(
			object sender, System.EventArgs e)
		{
			// Random.Next(255) returns 0 to 254, so each channel of the new color falls in that
			// range; the new style starts Solid and 1 wide.
			System.Drawing.Color color = System.Drawing.Color.FromArgb(
			                                 random.Next(255), random.Next(255), random.Next(255));
			LineStyle style = LineStyle.Solid;
			int width = 1;
			dataCurveStylesListBox.Insert(-1, color, style, width);
		}


		private void toleranceCurveStyleComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			// The tolerance curve handlers mirror the data curve handlers, working on
			// toleranceCurveStylesListBox and its own controls.
			toleranceCurveStylesListBox.SetLinestyle(
			    (LineStyle)toleranceCurveStyleComboBox.SelectedIndex);
			Refresh();
		}


		private void toleranceCurveColorButton_Click(
			object sender, System.EventArgs e)
		{
			colorDialog.Color = toleranceCurveColorButton.BackColor;
			if (colorDialog.ShowDialog(this) == DialogResult.OK)
			{
				toleranceCurveColorButton.BackColor = colorDialog.Color;
				toleranceCurveStylesListBox.SetLinecolor(colorDialog.Color);
			}
		}


		private void toleranceCurveWidthComboBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			toleranceCurveStylesListBox.SetLinewidth((int)toleranceCurveWidthComboBox.SelectedItem);
		}


		private void addToleranceCurveButton_Click(
			object sender, System.EventArgs e)
		{
			// Uses the same random color rule as addDataCurveButton_Click.
			toleranceCurveStylesListBox.Insert(-1, System.Drawing.Color.FromArgb(random.Next(255),
			                                                                      random.Next(255), random.Next(255)),
			                                   LineStyle.Solid, 1);
		}


		private void deleteToleranceCurveButton_Click(
			object sender, System.EventArgs e)
		{
			toleranceCurveStylesListBox.DeleteSelected();
		}


		private void toleranceCurveStylesListBox_SelectedIndexChanged(
			object sender, System.EventArgs e)
		{
			System.Drawing.Color color = System.Drawing.Color.Black;
			LineStyle style = LineStyle.Solid;
			int width = 1;
			toleranceCurveStylesListBox.GetSelection(ref color, ref style, ref width);
			toleranceCurveStyleComboBox.SelectedIndex = (int)style;
			toleranceCurveColorButton.BackColor = color;
			toleranceCurveWidthComboBox.SelectedIndex = width - 1;
		}


		private void helpButton_Click(
			object sender, System.EventArgs e)
		{
			string helpFile = TextShifter.ShiftCharacters("", 1893231580);
			// Help topics are numbered from 1 by tab: the third tab, index 2, opens topic 3.
			int topic = tabControl.SelectedIndex + 1;
			// Candidates are tried in order: a path from TextShifter, then a file name in the
			// assembly's folder, then the path saved in the registry, then a file the user picks.
			// Each later step runs only when the previous file does not exist.
			System.IO.FileInfo helpFileInfo = (helpFile.Length == 0) ? null : new System.IO.FileInfo(helpFile);
			if (helpFileInfo == null || !helpFileInfo.Exists)
			{
				// The assembly's Location is cut after its last backslash, so dir\lib.dll leaves
				// dir\; with no backslash the name is used with no folder.
				string directory = Assembly.GetAssembly(this.GetType()).Location;
				int lastSlash = directory.LastIndexOf("\\");
				if (lastSlash >= 0)
				{
					directory = directory.Substring(0, lastSlash + 1);
				}
				else
				{
					directory = "";
				}
				helpFile = directory + TextShifter.ShiftCharacters("", 469777896);
				helpFileInfo = (helpFile.Length == 0) ? null : new System.IO.FileInfo(helpFile);
				if (helpFileInfo == null || !helpFileInfo.Exists)
				{
					helpFile = ReadHelpFilePath();
					if (helpFile != null && helpFile.Length != 0)
					{
						helpFileInfo = new System.IO.FileInfo(helpFile);
					}
					if (helpFileInfo == null || !helpFileInfo.Exists)
					{
						openFileDialog.Title = TextShifter.ShiftCharacters("", 2050092262);
						openFileDialog.FileName = TextShifter.ShiftCharacters("", 1380897314);
						openFileDialog.Filter = TextShifter.ShiftCharacters("", 1118139968);
						openFileDialog.FilterIndex = 0;
						openFileDialog.RestoreDirectory = true;
						if (openFileDialog.ShowDialog() == DialogResult.OK)
						{
							helpFile = openFileDialog.FileName;
							if (helpFile != null && helpFile.Length != 0)
							{
								helpFileInfo = new System.IO.FileInfo(helpFile);
							}
							// A picked file is saved to the registry only if it exists, so later
							// clicks find it at the registry step.
							if (helpFileInfo.Exists)
							{
								StoreHelpFilePath(helpFile);
							}
						}
					}
				}
			}

			// This last check is only that helpFile is a non-empty string; whether the file exists
			// is not checked again before ShowHelp.
			if (helpFile != null && helpFile.Length > 0)
			{
				System.Windows.Forms.Help.ShowHelp(this, helpFile,
				                                   System.Windows.Forms.HelpNavigator.TopicId, topic);
			}
		}


		private static void StoreHelpFilePath(string path)
		{
			// Writes the path under HKEY_LOCAL_MACHINE, which on Windows normally needs
			// administrator rights; the value name comes from TextShifter.
			RegistryHelper.WriteString(Microsoft.Win32
			                           .Registry.LocalMachine, RegistryKeyPath,
			                           TextShifter.ShiftCharacters("", 1478273561),
			                           path);
		}


		private static string ReadHelpFilePath()
		{
			string path = "";
			// path is an out argument, so the value TryReadString assigns replaces the empty
			// starting value; the caller handles both a null and an empty result.
			RegistryHelper.TryReadString(Microsoft.Win32
			                             .Registry.LocalMachine,
			                             RegistryKeyPath,
			                             TextShifter.ShiftCharacters("", 242249483),
			                             out path);
			return path;
		}

		/// <summary>
		/// The number of ticks in 24 hours, 864,000,000,000, held as a double so that dividing tick
		/// counts by it keeps fractions of a day.
		/// </summary>
		private static double TicksPerDay = (new System.TimeSpan(
		            24, 0, 0)).Ticks;
	}
}
