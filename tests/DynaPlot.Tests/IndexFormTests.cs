/*
 * Drives the index sample form through its public controls. Showing the form fills its chart with
 * five curves, markers, bitmaps and custom X labels. The Delete button removes the item at the
 * typed index from each of these collections. Each test builds and shows its own form, so
 * deletions in one test do not carry into the other.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace DynaPlot.Tests
{
	public class IndexFormTests
	{
		// The program loads ..\..\..\DynaPlot.bmp from its output folder, where run.sh starts it.
		static index.Form1 ShowForm()
		{
			// The relative path climbs out of the test's own output folder into the sample's
			// output folder, so the sample's relative bitmap path resolves. CurrentDirectory is
			// process-wide, so it stays changed for any test that runs afterwards.
			Environment.CurrentDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../006_index/src/bin/Debug/net48");
			var form = new index.Form1();
			form.Show();
			// Processes pending window messages, such as the first paint, before the test reads
			// the chart.
			Application.DoEvents();
			return form;
		}

		/// <summary>
		/// Joins the name of each of the first count items with single spaces, e.g. "C0 C1 C2". A
		/// whole collection is then compared as one string, and a failure shows every name at once.
		/// </summary>
		static string Names<T>(int count, Func<int, T> item, Func<T, string> name)
		{
			return string.Join(" ", Enumerable.Range(0, count).Select(i => name(item(i))));
		}

		[Fact]
		public void LoadAddsFiveCurvesMarkersBitmapsAndAxisLabels()
		{
			using (var form = ShowForm())
			{
				DynaPlot chart = form.DynaPlot1;
				Labels labels = chart.Axes.XAxis.Labels;
				Assert.Equal("C0 C1 C2 C3 C4", Names(chart.DataCurves.Count, i => chart.DataCurves[i], c => c.Curve.Name));
				Assert.Equal("0 1 2 3 4", Names(chart.Markers.Count, i => chart.Markers[i], m => m.Name));
				Assert.Equal("B0 B1 B2 B3 B4", Names(chart.DataBitmaps.Count, i => chart.DataBitmaps[i], b => b.Name));
				// the Custom axis shows the program's labels only, not those the chart made before Load
				Assert.Equal("0@1 1@5 2@9 3@13 4@17", Names(labels.Count, i => labels[i], l => l.Text + "@" + l.Position));
			}
		}

		[Fact]
		public void DeleteRemovesItemNOfEachKindByItsCurrentIndexAndTheRestRenumber()
		{
			using (var form = ShowForm())
			{
				DynaPlot chart = form.DynaPlot1;
				form.IndexText.Text = "1";
				form.DeleteButton.PerformClick();
				// item 3 now sits at index 2
				form.IndexText.Text = "3";
				form.DeleteButton.PerformClick();

				Labels labels = chart.Axes.XAxis.Labels;
				Assert.Equal("C0 C2 C4", Names(chart.DataCurves.Count, i => chart.DataCurves[i], c => c.Curve.Name));
				Assert.Equal("0 2 4", Names(chart.Markers.Count, i => chart.Markers[i], m => m.Name));
				Assert.Equal("B0 B2 B4", Names(chart.DataBitmaps.Count, i => chart.DataBitmaps[i], b => b.Name));
				// Labels are compared by text only. Their positions are not rechecked after
				// deletion.
				Assert.Equal("0 2 4", Names(labels.Count, i => labels[i], l => l.Text));
				// every item's Index is its position again
				Assert.Equal("0 1 2", Names(chart.DataCurves.Count, i => chart.DataCurves[i], c => c.Index.ToString()));
				Assert.Equal("0 1 2", Names(chart.Markers.Count, i => chart.Markers[i], m => m.Index.ToString()));
				Assert.Equal("0 1 2", Names(chart.DataBitmaps.Count, i => chart.DataBitmaps[i], b => b.Index.ToString()));
				// The expected string is built from the numbers 0 to count-1 with the same helper,
				// so the check holds for any label count.
				Assert.Equal(Names(labels.Count, i => i, i => i.ToString()), Names(labels.Count, i => labels[i], l => l.Index.ToString()));
			}
		}
	}
}
