/*
 * Exposes the text descriptors held by a DynaPlot, both as named properties and through an indexer
 * keyed by TextDescriptorId. Each getter reads the descriptor from the owning plot on every call,
 * so nothing is stored here. The Y entries read slot 0 of the plot's arrays and the Y1 entries
 * read slot 1. The Content serialization attribute makes the designer write out the members of
 * each descriptor.
 */
using System.ComponentModel;

namespace DynaPlot
	{
	public class TextDescriptors
		{
		/// <summary>
		/// The owning plot. Every getter reads through it, so a descriptor replaced on the plot is
		/// seen at once.
		/// </summary>
		DynaPlot XY;

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Title
			{
			get { return XY.TitleText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XText
			{
			get { return XY.XTitleText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YText
			{
			get { return XY.YTitleTexts[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Text
			{
			get { return XY.YTitleTexts[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XUnit
			{
			get { return XY.XUnitText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YUnit
			{
			get { return XY.YUnitTexts[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Unit
			{
			get { return XY.YUnitTexts[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor XNumbers
			{
			get { return XY.XNumbersText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor YNumbers
			{
			get { return XY.YNumbersTexts[0]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Y1Numbers
			{
			get { return XY.YNumbersTexts[1]; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Cursor
			{
			get { return XY.InfoText; }
			}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public TextDescriptor Legend
			{
			get { return XY.LegendEntryText; }
			}

		/// <summary>
		/// Maps an id to the same descriptor the matching property returns. Marker is reachable
		/// only here, because it has no named property.
		/// </summary>
		public TextDescriptor this[TextDescriptorId tsID]
			{
			get
				{
				switch (tsID)
					{
					case TextDescriptorId.Title:
						return XY.TitleText;

					case TextDescriptorId.X:
						return XY.XTitleText;
					case TextDescriptorId.Y:
						return XY.YTitleTexts[0];
					case TextDescriptorId.Y1:
						return XY.YTitleTexts[1];

					case TextDescriptorId.XUnit:
						return XY.XUnitText;
					case TextDescriptorId.YUnit:
						return XY.YUnitTexts[0];
					case TextDescriptorId.Y1Unit:
						return XY.YUnitTexts[1];

					case TextDescriptorId.XNumbers:
						return XY.XNumbersText;
					case TextDescriptorId.YNumbers:
						return XY.YNumbersTexts[0];
					case TextDescriptorId.Y1Numbers:
						return XY.YNumbersTexts[1];

					case TextDescriptorId.Cursor:
						return XY.InfoText;
					case TextDescriptorId.Legend:
						return XY.LegendEntryText;
					case TextDescriptorId.Marker:
						return XY.MarkerText;
					}
				// Any id not listed above falls back to the title descriptor rather than throwing.
				return XY.TitleText;
				}
			}

		/// <summary>
		/// Internal, so only this assembly builds one, and it binds it to the given plot.
		/// </summary>
		internal TextDescriptors(DynaPlot dp)
			{
			XY = dp;
			}
		}
	}
