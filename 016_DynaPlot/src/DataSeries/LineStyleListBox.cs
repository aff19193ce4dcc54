/*
 * Owner-drawn list box in which each item is stored as a text entry of red, green, blue, line
 * style and width, written by FormatEntry and read back by ParseEntry. OnDrawItem parses each
 * entry and draws a sample line with a PenStyle pen. The list keeps its own current index next to
 * the ListBox selection; SelectItem and OnSelectedIndexChanged keep the two in step. The Set
 * methods and GetSelection act on that current index, and the Set methods rewrite an entry only
 * when the value actually changes.
 */
namespace DataSeries {
	using System;
	using System.Drawing;
	using System.Drawing.Drawing2D;
	using System.Windows.Forms;
	using DynaPlot;

	/// <summary>
	/// List box showing the line styles of chart curves.
	/// </summary>
	internal class LineStyleListBox : ListBox {
		/// <summary>
		/// Highest integer value of LineStyle that ParseLineStyle tries when matching a style name.
		/// </summary>
		private const int LastLineStyle = 13;

		/// <summary>
		/// Separate from SelectedIndex; the Set and Get methods and Insert read this value, not the
		/// ListBox selection.
		/// </summary>
		private int currentIndex = -1;            // current item (-1 := none)
		Color itemBackColor = Color.Black; // background color of each item

		public LineStyleListBox() {
		} // LineStyleListBox

		#region Private data conversion helpers

		/// <summary>
		/// Compares the text with the names of styles from Solid up to LastLineStyle; text that
		/// matches none of them yields Solid.
		/// </summary>
		private LineStyle ParseLineStyle(string text) {
			for (LineStyle style=LineStyle.Solid; ((int)style <= LastLineStyle); style++) {
				if (text == style.ToString()) return style;
			}
			return LineStyle.Solid;
		} // ParseLineStyle

		/// <summary>
		/// Fields are separated by single spaces and use the invariant format, so ParseEntry can
		/// split them back, e.g. red 255,0,0 with style Solid and width 2 gives "255 0 0 Solid 2".
		/// </summary>
		string FormatEntry(Color color, LineStyle style, int width) {
			return (color.R.ToString(DrawingUtils.InvariantNumberFormat) + 
				" " + color.G.ToString(DrawingUtils.InvariantNumberFormat) + 
				" " + color.B.ToString(DrawingUtils.InvariantNumberFormat) + 
				" " + style.ToString(DrawingUtils.InvariantNumberFormat) + 
				" " + width.ToString(DrawingUtils.InvariantNumberFormat));
		} // FormatEntry

		/// <summary>
		/// Expects exactly the layout written by FormatEntry; a short or non-numeric entry throws
		/// from the array index or int.Parse.
		/// </summary>
		void ParseEntry(string entry, out Color color, out LineStyle style, out int width) {
			string[] parts = entry.Split(' ');
			int red = int.Parse(parts[0], DrawingUtils.InvariantNumberFormat);
			int green = int.Parse(parts[1], DrawingUtils.InvariantNumberFormat);
			int blue = int.Parse(parts[2], DrawingUtils.InvariantNumberFormat);
			color = Color.FromArgb(red, green, blue);
			style = ParseLineStyle(parts[3]);
			int lineWidth = int.Parse(parts[4], DrawingUtils.InvariantNumberFormat);
			width = lineWidth;
		} // ParseEntry

		#endregion Private data conversion helpers

		#region Public child control interface

		/// <summary>
		/// A negative index means insert at the current item, or at the top when there is no
		/// current item.
		/// </summary>
		public void Insert(int index, System.Drawing.Color color, LineStyle style, int width) {
			if (index < 0) {
				index = currentIndex;
				if (index < 0) index = 0;
			}
			string entry = FormatEntry(color, style, width);
			Items.Insert(index, entry);
			this.Refresh();
		} // Insert

		/// <summary>
		/// The current index is cleared before Delete runs, so Delete does not reselect the old
		/// index; afterwards the same position is selected, or the new last item if the last one
		/// was removed, e.g. deleting item 2 of 3 selects item 1.
		/// </summary>
		public void DeleteSelected() {
			if (Items.Count == 0) return;

			int nOldItem = currentIndex;
			currentIndex = -1;
			if (nOldItem >= 0) this.Delete(nOldItem);

			int nNewItem = nOldItem;
			if (nNewItem >= Items.Count) nNewItem--;
			SelectItem(nNewItem);
		} // DeleteSelected

		/// <summary>
		/// Returns early when nothing changes. The current index is stored even when the list is
		/// empty, but the ListBox selection is only moved when the index is in range and differs.
		/// </summary>
		void SelectItem(int index) {
			if (index == currentIndex) return;

			currentIndex = index;

			if (Items.Count == 0) return;
			if ((index < Items.Count) && (index != this.SelectedIndex)) {
				SetSelected(index, true);
				Invalidate();
			}
		} // SelectItem

		public void Delete(int index) {
			if (Items.Count == 0) return;

			Items.RemoveAt(index);
			// When the removed item was the last, the item before it becomes current (none when
			// the list is empty).
			if (index == Items.Count) SelectItem(index - 1);
			else SelectItem(currentIndex);
			this.Refresh();
		} // Delete

		#endregion Public child control interface

		#region Private overriden methods

		/// <summary>
		/// Parses the entry, draws a frame around the selected item, fills the rest with the item
		/// background colour and draws a sample line across the middle of the item.
		/// </summary>
		protected override void OnDrawItem(DrawItemEventArgs e) {
			Graphics graphics = e.Graphics;
			Rectangle itemBounds = e.Bounds;
			int index = e.Index;
			if ((Items.Count <= 0) || (index < 0)) return;

			string entry = (string)Items[index];
			Color color = Color.Black;
			LineStyle style = LineStyle.Solid;
			int width = 0;
			ParseEntry(entry, out color, out style, out width);

			// mark the selected item
			Color frameColor = Color.FromKnownColor(KnownColor.WindowFrame);
			// Each Inflate shrinks the rectangle by one pixel on every side, so the frame sits one
			// pixel in and the fill two pixels in.
			itemBounds.Inflate(new Size(-1, -1));
			if (index == this.SelectedIndex) {
				graphics.DrawRectangle(new Pen(frameColor, 1), itemBounds.Left, itemBounds.Top, itemBounds.Width, itemBounds.Height + 1);
			}

			itemBounds.Inflate(new Size(-1, -1));
			graphics.FillRectangle(new SolidBrush(itemBackColor), itemBounds.Left + 1, itemBounds.Top + 1, itemBounds.Width - 1, itemBounds.Height);

			Point start = new Point(itemBounds.Left + 2, itemBounds.Top + 1 + itemBounds.Height / 2);
			Point end = new Point(itemBounds.Right - 2, itemBounds.Top + 1 + itemBounds.Height / 2);

			PenStyle penStyle = new PenStyle(color, style, width, null);
			Pen pen = penStyle.CreatePen(10000, 1d, false);
			graphics.DrawLine(pen, start, end);
		} // OnDrawItem

		/// <summary>
		/// The new entry is only written, and the list refreshed, when the style really differs.
		/// </summary>
		public void SetLinestyle(LineStyle style) {
			int index = currentIndex;
			if (index >= 0) {
				string entry = (string)Items[index];
				Color color;
				LineStyle oldStyle;
				int width;
				ParseEntry(entry, out color, out oldStyle, out width);
				string newEntry = FormatEntry(color, style, width);
				if (style != oldStyle) {
					Items[index] = newEntry;
					this.Refresh();
				}
			}
		} // SetLinestyle

		public void SetLinecolor(Color newColor) {
			int index = currentIndex;
			if (index < 0) return;

			Color oldColor;
			LineStyle style;
			int width;
			string entry = (string)Items[index];
			ParseEntry(entry, out oldColor, out style, out width);
			string newEntry = FormatEntry(newColor, style, width);
			if (newColor != oldColor) {
				Items[index] = newEntry;
				this.Refresh();
			}
		} // SetLinecolor

		public void SetLinewidth(int width) {
			int index = currentIndex;
			if (index < 0) return;

			string entry = (string)Items[index];
			Color color;
			LineStyle style;
			int oldWidth;
			ParseEntry(entry, out color, out style, out oldWidth);
			string newEntry = FormatEntry(color, style, width);
			if (oldWidth != width) {
				Items[index] = newEntry;
				this.Refresh();
			}
		} // SetLinewidth

		/// <summary>
		/// When there is no current item, GetStyle leaves the ref arguments unchanged.
		/// </summary>
		public void GetSelection(ref Color color, ref LineStyle style, ref int width) {
			GetStyle(currentIndex, ref color, ref style, ref width);
		} // GetSelection

		public void GetStyle(int index, ref Color color, ref LineStyle style, ref int width) {
			if (index >= 0) {
				string entry = (string)Items[index];
				ParseEntry(entry, out color, out style, out width);
			}
		} // GetStyle

		/// <summary>
		/// A cleared selection (-1) is ignored, so the current item survives it.
		/// </summary>
		protected override void OnSelectedIndexChanged(EventArgs e) {
			int index = this.SelectedIndex;
			if (index < 0) return; 

		    SelectItem(index);
			base.OnSelectedIndexChanged(e);
		} // OnSelectedIndexChanged


		#endregion Private overriden methods
	} // LineStyleListBox

} // DataSeries
