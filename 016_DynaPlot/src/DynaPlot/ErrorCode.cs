namespace DynaPlot
{
	/// <summary>
	/// This represents the type of errors which can be returned in property GetLastError.
	/// </summary>
	public enum ErrorCode
	{
		/// <summary>
		/// No meaningful error value is available.
		/// </summary>
		NoError,
		/// <summary>
		/// An attempt is made to set an unacceptable property value.
		/// </summary>
		IllegalValue,
		/// <summary>
		/// An attempt is made to access a function only available in the Oscar edition.
		/// </summary>
		NotInStudentEdition,
		/// <summary>
		/// An index was given which is not legal in the moment.
		/// </summary>
		BadIndex,
		/// <summary>
		/// A file which should be read could not be found on disk.
		/// </summary>
		FileNotFound,
		/// <summary>
		/// Upon drawing a tolerance curve, it was found out that its interval segments overlap. 
		/// </summary>
		OverlappingToleranceSegments,
		/// <summary>
		/// Curves must have at least two points.
		/// </summary>
		AtLeastTwoPoints,
		/// <summary>
		/// X and Y axis scale are nor equal.
		/// </summary>
		InequalScaling,
		/// <summary>
		/// A file which should be written could not be opened.
		/// </summary>
		CannotOpenFile,
		/// <summary>
		/// The values constituting an axis scale are not compatible with each other.
		/// </summary>
		IllegalScaleValues,
		/// <summary>
		/// The values constituting a time axis scale are not compatible with each other.
		/// </summary>
		IllegalTimeScaleValues,
		/// <summary>
		/// Log scale is not allowed at the given axis.
		/// </summary>
		LogScaleNotAllowed,
		/// <summary>
		/// A normal curve has at least one curve point for which no log transformation is possible.
		/// </summary>
		IllegalCurvePointWithLog,
		/// <summary>
		/// An illegal value of DoA parameters (e.g. event argument) is detected.
		/// </summary>
		IllegalMessageConstant,
		/// <summary>
		/// Bitmap mode is not allowed together with at least one log scaled axis.
		/// </summary>
		LogScaleNotWithBitmapMode,
		/// <summary>
		/// CurveArray.Draw() is called when there are no curves in CurveArray.
		/// </summary>
		EmptyCurvesNotAllowed,
		/// <summary>
		/// Indicates that a plot document file has an invalid header.
		/// </summary>
		BadFileFormat
	}
}
