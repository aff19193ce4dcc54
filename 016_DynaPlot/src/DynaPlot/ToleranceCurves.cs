/*
 * Keeps an ordered set of tolerance curves on one plot view, giving each new curve a pen from its
 * pen styles and testing it against the others. Add builds the curve, numbers it, runs the
 * pairwise test and then reports the new curve through the axes handler. RemoveAt, Clear and
 * ShiftVertically report through the same handler with null. Removal closes the gaps in the draw
 * and position numbers. Save and Load handle a version number, the pen styles and the inconsistent
 * pen, in that order.
 */
using System;
using System.Windows.Forms;
using System.IO;
using DataSeries;
using DynaPlot.Text;

namespace DynaPlot
	{
	public class ToleranceCurves : ICurveCollection
		{
		/// <summary>
		/// Rebinds every existing curve to the new view; curves added later get it in Add.
		/// </summary>
		internal void SetContext(IPlotView cvs)
			{
			cvToleranceCurvesGM = cvs;
			for(int n = 0; n < cvCurves.Count; n++)
				cvCurves[n].SetContext(cvToleranceCurvesGM);
			}

		PenStyles cvtPenStyles;
		/// <summary>
		/// Red, solid, width 1; given to every curve as its selected-state pen.
		/// </summary>
		PenStyle psInconsistentPen;
		/// <summary>
		/// DoTest does nothing while this is false.
		/// </summary>
		bool bCurveChanged;

		DynaPlot.CurveHandler axParentAxes = null;
		DynaPlot.ToggleSwitchHandler paParentPlotArea;
		DynaPlot.BoolChangedHandler dpToBeNotified = null;
		IPlotView cvToleranceCurvesGM = null;
		ToleranceCurveCollection cvCurves = new ToleranceCurveCollection();

		internal ToleranceCurves(IPlotView cvs, DynaPlot.BoolChangedHandler dp, DynaPlot.CurveHandler ax, DynaPlot.ToggleSwitchHandler pl)
			{
			cvToleranceCurvesGM = cvs;
			bCurveChanged = true;
			dpToBeNotified = dp;
			axParentAxes = ax;
			paParentPlotArea = pl;
			psInconsistentPen = new PenStyle(System.Drawing.Color.FromArgb(255, 0, 0), 
				LineStyle.Solid, 1, dp);
			cvtPenStyles = new PenStyles(dp);
			}

		public int Count
			{
			get
				{
				return cvCurves.Count;
				}
			}

		public Curve GetCurve(int iIndex)
			{
			return cvCurves[iIndex].Curve;
			}

		public ToleranceCurve this[int iIndex]
			{
			get
				{
				return cvCurves[iIndex];
				}
			}

		public ToleranceCurve Add(string sTitle, double[] dblXA, double[] dblY0A,
			int iPointCount = -1, ToleranceType tolType = ToleranceType.Upper, 
			bool bToleranceTestEnabled = true, bool bIsAFunction = false)
			{
			PenStyle ps = cvtPenStyles.GetNext();
			// Zero points are rejected here; other counts, including the default -1, go to the
			// curve, whose size is checked after it is built.
			if(iPointCount == 0)
				throw new Exception(ErrorCode.EmptyCurvesNotAllowed);
			ToleranceCurve tcNew = new ToleranceCurve(dpToBeNotified, axParentAxes, 
				paParentPlotArea, sTitle, dblXA, dblY0A, iPointCount, ps, psInconsistentPen);
			// The tolerance test reads every limit as edges between points, so it needs two.
			if(tcNew.Curve.GetCount() < 2)
				throw new Exception(ErrorCode.AtLeastTwoPoints);
			tcNew.Type = tolType;
			// The test runs only if it was asked for and the type is not None.
			if(bToleranceTestEnabled)
				{tcNew.ToleranceTestEnabled = tolType != ToleranceType.None;}
			else
				{tcNew.ToleranceTestEnabled = false;}

			tcNew.Curve.IsAFunction = bIsAFunction;
			// Draw order is 1-based and position is 0-based: with two curves already present, the
			// new one gets DrawIndex 3 and Index 2.
			tcNew.Curve.DrawIndex = cvCurves.Count + 1;
			tcNew.SetContext(cvToleranceCurvesGM);
			tcNew.Index = cvCurves.Count;
			cvCurves.Add(tcNew);
			// Added before the test so DoTest, which walks the list, sees it; the test skips the
			// curve against itself.
			DoTest(tcNew);

			axParentAxes.Invoke(tcNew.Curve);
			return tcNew;
			}

		public void RemoveAt(int iIndex)
			{
			// An out-of-range index shows a message and returns without throwing or notifying.
			if(iIndex > Count -1 || iIndex < 0)
				{
				MessageBox.Show(TextShifter.ShiftCharacters("䥴傖垉庇斗氼率窅膇蠰较陫鵳ꑭꭥ눟", 2006534443));
				return;
				}
			// Both numbers are read before removal. Then every remaining curve at or after them
			// moves down one, so removing Index 1 from 0, 1, 2 leaves 0, 1.
			int iIndexOfCvToBeRemoved = cvCurves[iIndex].Curve.DrawIndex;
			int dCurveToBeRemovedIndex = cvCurves[iIndex].Index;
			cvCurves.RemoveAt(iIndex);
			for(int n = 0; n < cvCurves.Count; n++)
				{
				Curve cv = cvCurves[n].Curve;
				int iDrawIdx = cv.DrawIndex;
				if(iIndexOfCvToBeRemoved <= iDrawIdx)
					cv.DrawIndex = iDrawIdx - 1;
				int dCurveIndex = cvCurves[n].Index;
				if(dCurveIndex >= dCurveToBeRemovedIndex)
					cvCurves[n].Index = dCurveIndex - 1;
				}
			// With no curves left, the pen styles' index is reset for the next Add.
			if(cvCurves.Count == 0)
				cvtPenStyles.ResetIndex();
			axParentAxes.Invoke(null);
			}

		public void Clear()
			{
			while(true)
				{
				if(cvCurves.Count > 0)
					cvCurves.RemoveAt(0);
				else
					break;
				}
			axParentAxes.Invoke(null);
			}

		public PenStyle InconsistentPen
			{
			get {return psInconsistentPen;}
			}

		[System.ComponentModel.DesignerSerializationVisibility (
			System.ComponentModel.DesignerSerializationVisibility.Content)]
		public PenStyles PenStyles
			{
			get { return cvtPenStyles; }
			}

		/// <summary>
		/// Runs the pairwise tolerance test. Whenever BuildToleranceSegments yields more than one
		/// track, the tested curve's points are replaced by those tracks and its test is switched
		/// off, so it takes no further part.
		/// </summary>
		void DoTest(ToleranceCurve tcTester)
			{
			if(! bCurveChanged)
				return;

			int iCount = Count;
			TrackCollection cvsToleranceCurvesInTheSelection = new TrackCollection();
			// With no tester, every ordered pair of enabled curves is tried, testing the inner
			// curve against the outer one.
			if(tcTester == null)
				{
				for(int n = 0; n < iCount; n++ )
					{
					ToleranceCurve tcLoop = this[n];
					if(! tcLoop.ToleranceTestEnabled)
						continue;

					for(int i = 0; i < iCount; i++)
						{
						ToleranceCurve tcLoop2ndPart = this[i];
						Curve cvLoop2ndPart = tcLoop2ndPart.Curve;
						if(n == i)
							continue;
						if(! tcLoop2ndPart.ToleranceTestEnabled)
							continue;

						cvsToleranceCurvesInTheSelection = 
							Curve.BuildToleranceSegments(cvLoop2ndPart, tcLoop, false, false);
						if(cvsToleranceCurvesInTheSelection.Count > 1)
							{
							cvLoop2ndPart.pointSet = cvsToleranceCurvesInTheSelection;
							tcLoop2ndPart.ToleranceTestEnabled = false;
							}
						}
					}
				return;
				}

			Curve cvTester = tcTester.Curve;
			for(int n = 0; n < iCount; n++ )
				{
				ToleranceCurve tcLoop = this[n];
				Curve cvLoop = tcLoop.Curve;
				// Once the tester has been switched off, every later iteration is skipped.
				if(! tcTester.ToleranceTestEnabled || tcTester == tcLoop)
					continue;

				// The tester is checked against this curve first, then, if it is still enabled,
				// this curve is checked against the tester. Empty curves are skipped in both
				// directions.
				if(tcLoop.ToleranceTestEnabled && cvLoop.GetCount() != 0 && cvTester.GetCount() != 0)
					{
					cvsToleranceCurvesInTheSelection = 
						Curve.BuildToleranceSegments(cvTester, tcLoop, false, false);
					if(cvsToleranceCurvesInTheSelection.Count > 1)
						{
						cvTester.pointSet = cvsToleranceCurvesInTheSelection;
						tcTester.ToleranceTestEnabled = false;
						}
					}

				if(! tcTester.ToleranceTestEnabled)
					continue;
				if(cvLoop.GetCount() == 0 || cvTester.GetCount() == 0)
					continue;
				cvsToleranceCurvesInTheSelection = 
					Curve.BuildToleranceSegments(cvLoop, tcTester, false, false);
				if(cvsToleranceCurvesInTheSelection.Count > 1)
					{
					cvLoop.pointSet = cvsToleranceCurvesInTheSelection;
					tcLoop.ToleranceTestEnabled = false;
					}
				}
			}

		public void ShiftVertically(double iVerticalShiftInTicks)
			{
			// Shifts every curve first and calls the handler once at the end.
			for(int n = 0; n < cvCurves.Count; n++)
				GetCurve(n).ApplyVerticalShift(iVerticalShiftInTicks, false);
			axParentAxes.Invoke(null);
			}

		internal void Save(BinaryWriter SW)
			{
			// Load accepts only this version and must read the parts in the same order.
			int iFileFormatVersion = 1;
			SW.Write(iFileFormatVersion);
			PenStyles.WriteBinary(SW);
			InconsistentPen.WriteBinary(SW);
			}

		internal void Load(BinaryReader SR)
			{
			int iFileFormatVersion = SR.ReadInt32();
			if(iFileFormatVersion != 1)
				throw new Exception(ErrorCode.BadFileFormat);
			PenStyles.ReadBinary(SR);
			PenStyle psToleranceCurveBad = InconsistentPen;
			psToleranceCurveBad.ReadBinary(SR);
			}
		}
	}
