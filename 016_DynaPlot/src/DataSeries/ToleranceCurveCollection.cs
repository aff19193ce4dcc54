namespace DataSeries {
	using System.Collections;
	using DynaPlot;

	/// <summary>
	/// Collection of tolerance curves.
	/// </summary>
	internal class ToleranceCurveCollection : CollectionBase {

		/// <summary>
		/// Read-only indexer; items are added only through Add.
		/// </summary>
		public ToleranceCurve this[int index] {
			get {return (ToleranceCurve)(this.List[index]);}
		} // this

		public void Add(ToleranceCurve curve) {
			this.List.Add(curve);
		} // Add

	} // ToleranceCurveCollection

} // DataSeries
