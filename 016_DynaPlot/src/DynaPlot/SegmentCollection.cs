/*
 * Keeps the ordered Segment list of one curve on top of CollectionBase. Add builds each Segment
 * with the collection's own handlers and curve, so all segments report to the same owner. Add,
 * Remove and RemoveAll then pass the curve to curveHandler when one is set. SaveStyles and
 * RestoreStyles bracket a temporary style change such as ApplyStyleExceptInvisible, giving each
 * segment back its prior style.
 */
using System.Windows.Forms;
using DynaPlot;
using DynaPlot.Text;
using System.Drawing;
using System.Collections;

namespace DynaPlot
{
	public class SegmentCollection : CollectionBase
	{
		private Curve curve;
		private DynaPlot.CurveHandler                         curveHandler = null;
		private DynaPlot.BoolChangedHandler changedHandler = null;

		internal SegmentCollection(DynaPlot.CurveHandler curveHandler, DynaPlot.BoolChangedHandler changedHandler, Curve curve)
		{
			this.changedHandler = changedHandler;
			this.curveHandler = curveHandler;
			this.curve = curve;
		}

		/// <summary>
		/// An out-of-range index, for example 3 in a three-item list or -1, shows a message box
		/// instead of throwing. It then leaves the list and curveHandler untouched.
		/// </summary>
		public void Remove(int index)
		{
			// Check to see if there is a segment at the supplied index.
			if (index > Count - 1 || index < 0)
			{
				MessageBox.Show(TextShifter.ShiftCharacters("", 2074912027));
			}
			else
			{
				List.RemoveAt(index);
				if (curveHandler != null)
					curveHandler.Invoke(curve);
			}
		}

		public void RemoveAll()
		{
			// curveHandler still fires once even when the list was already empty.
			while (List.Count > 0)
				List.RemoveAt(0);
			if (curveHandler != null)
				curveHandler.Invoke(curve);
		}

		public Segment Add(Color color, int size, TransitionControl transitionControl, double x, double y)
		{
			Segment segment = new Segment(curveHandler, changedHandler, curve, color, size, transitionControl, x, y);
			List.Add(segment);
			if (curveHandler != null)
				curveHandler.Invoke(curve);
			return segment;
		}

		public Segment this[int index]
		{
			get { return (Segment)List[index]; }
		}

		internal void SaveStyles()
		{
			for (int i = 0, n = List.Count; i < n; i++)
			{
				Segment segment = (Segment)List[i];
				segment.SaveStyle();
			}
		}

		internal void RestoreStyles()
		{
			for (int i = 0, n = List.Count; i < n; i++)
			{
				Segment segment = (Segment)List[i];
				segment.RestoreStyle();
			}
		}

		/// <summary>
		/// Each changed segment's Style setter fires changedHandler, so there is one notification
		/// per restyled segment. Invisible segments keep their style and stay hidden.
		/// </summary>
		internal void ApplyStyleExceptInvisible(LineStyle style)
		{
			for (int i = 0; i < List.Count; i++)
			{
				Segment segment = (Segment)List[i];
				if (segment.Style == LineStyle.Invisible)
					continue;
				segment.Style = style;
			}
		}
	}
}
