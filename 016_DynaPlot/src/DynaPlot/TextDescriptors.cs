using System.ComponentModel;

namespace DynaPlot
	{
	/// <summary>
	/// Designer-facing view over the text descriptors held by a DynaPlot; each property returns the
	/// live descriptor, so edits go straight to the plot.
	/// </summary>
	public class TextDescriptors
		{
		DynaPlot XY;

		/// <summary>
		/// Content visibility makes the designer serialize the descriptor's own properties, since
		/// there is no setter to assign a new one.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Title
			{
			get { return XY.CaptionText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XText
			{
			// The X axis text maps to XY.Title, not to a member named after the axis; the indexer
			// below keeps the same mapping.
			get { return XY.Title; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YText
			{
			// Index 0 of the paired arrays belongs to the Y axis and index 1 to the Y1 axis.
			get { return XY.ScaleTexts[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Text
			{
			get { return XY.ScaleTexts[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XUnit
			{
			get { return XY.FooterText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YUnit
			{
			get { return XY.CenterTexts[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Unit
			{
			get { return XY.CenterTexts[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XNumbers
			{
			get { return XY.HeaderText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YNumbers
			{
			get { return XY.AxisTitles[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Numbers
			{
			get { return XY.AxisTitles[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Cursor
			{
			get { return XY.InfoText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Legend
			{
			get { return XY.LeftLabel; }
			}

		/// <summary>
		/// Marker is reachable only through this indexer; any id outside the listed cases falls
		/// back to the caption text instead of throwing.
		/// </summary>
		public TextDescriptor this[TextDescriptorId tsID]
			{
			get
				{
				switch (tsID)
					{
					case TextDescriptorId.Title:
						return XY.CaptionText;

					case TextDescriptorId.X:
						return XY.Title;
					case TextDescriptorId.Y:
						return XY.ScaleTexts[0];
					case TextDescriptorId.Y1:
						return XY.ScaleTexts[1];

					case TextDescriptorId.XUnit:
						return XY.FooterText;
					case TextDescriptorId.YUnit:
						return XY.CenterTexts[0];
					case TextDescriptorId.Y1Unit:
						return XY.CenterTexts[1];

					case TextDescriptorId.XNumbers:
						return XY.HeaderText;
					case TextDescriptorId.YNumbers:
						return XY.AxisTitles[0];
					case TextDescriptorId.Y1Numbers:
						return XY.AxisTitles[1];

					case TextDescriptorId.Cursor:
						return XY.InfoText;
					case TextDescriptorId.Legend:
						return XY.LeftLabel;
					case TextDescriptorId.Marker:
						return XY.RightLabel;
					}
				return XY.CaptionText;
				}
			}

		internal TextDescriptors(DynaPlot dp)
			{
			XY = dp;
			}
		}
	}
