/*
 * Drives the properties editor dialog and the about boxes through their named controls. In the
 * modal cases a timer is scheduled before the blocking call. Its tick finds the open dialog, edits
 * it and clicks a button, which closes the dialog, so the call returns and the test can inspect
 * the chart. In the other cases the dialog is built over the chart's Properties and shown
 * modelessly. Those tests check which clicks write edits to the chart, and that edits made after
 * the last write are dropped.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class PropertiesDialogTests
	{
		// Runs the action on the first open form of type T once a modal loop has shown it.
		static void WhenOpen<T>(Action<T> action) where T : Form
		{
			// The 50 ms timer runs on the UI thread, so its tick fires inside the modal loop that
			// the following call starts.
			var timer = new System.Windows.Forms.Timer { Interval = 50 };
			timer.Tick += (s, e) =>
			{
				foreach (Form form in Application.OpenForms)
				{
					// Visible is checked so that a form that exists but is not yet shown is not
					// touched.
					if (form is T found && found.Visible)
					{
						// The timer is disposed before the action runs, so it stops and cannot
						// start the action a second time while the action's own clicks run.
						timer.Dispose();
						action(found);
						return;
					}
				}
			};
			timer.Start();
		}

		static T Find<T>(Form form, string name) where T : Control
		{
			// Searches all nested children. If no control has that name, indexing [0] throws, so
			// the test fails right at the missing name.
			return (T)form.Controls.Find(name, true)[0];
		}

		// A chart on a shown form, with a two-line time format and one custom label of priority.
		static DynaPlot ShownChart(Form form)
		{
			var plot = new DynaPlot { Dock = DockStyle.Fill };
			form.Controls.Add(plot);
			form.Show();
			plot.Plot.Background.Color = Color.Navy;
			// A two-line time format and a priority label are set here. Later tests check that
			// both are unchanged after the dialog writes back.
			plot.Axes.XAxis.TimeFormat = "d\nT";
			plot.Axes.XAxis.Annotation = AnnotationType.Custom;
			plot.Axes.XAxis.Labels.Clear();
			plot.Axes.XAxis.Labels.Add("mark", 5.0).Priority = true;
			return plot;
		}

		[Fact]
		public void ThePKeyActionShowsTheChartsSettingsAndOkWritesChangesBack()
		{
			using (var form = new Form())
			{
				DynaPlot plot = ShownChart(form);
				Color shown = Color.Empty;
				bool priorityShown = false;
				WhenOpen<PropertiesEditorDialog>(dialog =>
				{
					shown = Find<Button>(dialog, "plotBackgroundColorButton").BackColor;
					priorityShown = Find<CheckBox>(dialog, "labelPriorityCheckBox").Checked;
					Find<Button>(dialog, "plotBackgroundColorButton").BackColor = Color.Red;
					Find<ComboBox>(dialog, "chartBorderTypeComboBox").SelectedIndex = (int)BorderType.EtchedIn;
					Find<TextBox>(dialog, "fromTextBox").Text = "-5";
					Find<Button>(dialog, "button1").PerformClick();
				});

				// Blocks in the modal dialog until the timer's button click closes it. Only then
				// are the asserts below reached.
				plot.Action.CallActionFunction(ActionType.ShowProperties);

				// The dialog must have shown the chart's current values: the Navy background and
				// the label's priority.
				Assert.Equal(Color.Navy.ToArgb(), shown.ToArgb());
				Assert.True(priorityShown);
				Assert.Equal(Color.Red.ToArgb(), plot.Plot.Background.Color.ToArgb());
				Assert.Equal(BorderType.EtchedIn, plot.Chart.Border.Type);
				Assert.Equal(-5.0, plot.Axes.XAxis.From);
				Assert.Equal("d\nT", plot.Axes.XAxis.TimeFormat);
				Assert.True(plot.Axes.XAxis.Labels[0].Priority);
			}
		}

		[Fact]
		public void ApplyWritesAtOnceAnAddedLabelTooAndCancelLeavesTheChartAsItWas()
		{
			using (var form = new Form())
			{
				DynaPlot plot = ShownChart(form);
				var dialog = new PropertiesEditorDialog(null, plot.Properties);
				dialog.Show();
				Find<TextBox>(dialog, "xMajorWidthTextBox").Text = "3";
				// Index 5 selects the sixth tab, which holds the label fields filled in next.
				Find<TabControl>(dialog, "tabControl").SelectedIndex = 5;
				Find<TextBox>(dialog, "labelTextTextBox").Text = "added";
				Find<TextBox>(dialog, "labelPositionTextBox").Text = "7.5";
				Find<Button>(dialog, "button8").PerformClick();
				Find<Button>(dialog, "button3").PerformClick();
				// After the two clicks the new width and the added label are already on the chart,
				// with priority set, while the dialog is still open.
				Assert.Equal(3, plot.Plot.Pens.XMajor.Width);
				Assert.Equal(7.5, plot.Axes.XAxis.Labels[1].Position);
				Assert.True(plot.Axes.XAxis.Labels[1].Priority);

				Find<TextBox>(dialog, "xMajorWidthTextBox").Text = "7";
				Find<Button>(dialog, "plotBackgroundColorButton").BackColor = Color.Red;
				Find<Button>(dialog, "button2").PerformClick();

				// After button2 the width typed later and the red background are dropped, the
				// values from the earlier write remain, and the dialog is hidden.
				Assert.Equal(3, plot.Plot.Pens.XMajor.Width);
				Assert.Equal(Color.Navy.ToArgb(), plot.Plot.Background.Color.ToArgb());
				Assert.False(dialog.Visible);
			}
		}

		[Fact]
		public void EditsStayWhenAnotherAxisOrTextIsPickedAndEachTabWritesItsOwnAxis()
		{
			using (var form = new Form())
			{
				DynaPlot plot = ShownChart(form);
				plot.Axes.XAxis.Labels.Clear();
				plot.Axes.Y1Axis.Annotation = AnnotationType.Custom;
				var dialog = new PropertiesEditorDialog(null, plot.Properties);
				dialog.Show();
				Find<TabControl>(dialog, "tabControl").SelectedIndex = 5;
				Find<Button>(dialog, "button10").PerformClick();
				Find<TextBox>(dialog, "fromTextBox").Text = "-5";
				// Switching to another axis, then to another text descriptor and label axis, must
				// not lose the edits typed before the switch.
				Find<ComboBox>(dialog, "axisComboBox").SelectedIndex = 1;
				Find<TextBox>(dialog, "descriptorTextTextBox").Text = "Edited";
				Find<ComboBox>(dialog, "textDescriptorComboBox").SelectedIndex = 1;
				Find<ComboBox>(dialog, "labelAxisComboBox").SelectedIndex = 2;
				Find<Button>(dialog, "button1").PerformClick();

				Assert.Equal(-5.0, plot.Axes.XAxis.From);
				Assert.Equal("Edited", plot.Chart.TextDescriptor[TextDescriptorId.Title].Text);
				// The label tab was left on another axis, and that axis's Custom annotation must
				// come through unchanged.
				Assert.Equal(AnnotationType.Custom, plot.Axes.Y1Axis.Annotation);
			}
		}

		[Fact]
		public void AboutBoxesOpen()
		{
			string version = null;
			// Scheduled before AboutBox, which blocks. The tick reads the version text and clicks
			// the button that closes the box.
			WhenOpen<AboutForm2>(about =>
			{
				version = Find<System.Windows.Forms.Label>(about, "lblVersionNumber").Text;
				Find<Button>(about, "cobButton1").PerformClick();
			});
			using (var form = new Form())
			{
				DynaPlot plot = ShownChart(form);
				plot.AboutBox();
				// The owning form must be enabled again once the modal about box has closed.
				Assert.True(form.Enabled);
			}
			// The version label must end with the library assembly's version number.
			Assert.EndsWith(typeof(DynaPlot).Assembly.GetName().Version.ToString(), version);

			using (var notice = new AboutForm("notice"))
			{
				notice.Show();
				// The notice form's picture must be 40 by 32 pixels.
				Assert.Equal(new Size(40, 32), ((PictureBox)notice.Controls.Find("xd33e8729d80e99f9", false)[0]).Image.Size);
			}
		}
	}
}
