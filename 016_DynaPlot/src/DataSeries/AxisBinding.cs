namespace DataSeries {
	using DynaPlot;

	/// <summary>
	/// Primary and secondary axis types bound to a plot.
	/// </summary>
	internal class AxisBinding {
		/// <summary>
		/// Tick counts are kept in four slots and are not set by the constructor.
		/// </summary>
		internal AxisType PrimaryAxisType;
		internal int[] TickCounts = new int[4];
		internal global::DynaPlot.DynaPlot Plot;
		internal AxisType SecondaryAxisType;
		internal bool IsInitialized = false;

		public AxisBinding(AxisType primaryAxisType, global::DynaPlot.DynaPlot plot, AxisType secondaryAxisType) {
			PrimaryAxisType = primaryAxisType;
			Plot = plot;
			SecondaryAxisType = secondaryAxisType;
			IsInitialized = true;
		} // AxisBinding
	} // AxisBinding

} // DataSeries
