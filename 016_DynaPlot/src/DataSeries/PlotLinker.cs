/*
 * Keeps the axes, margins and cursors of several DynaPlot charts in step. LinkAxis records each
 * (primary axis, chart, secondary axis) triple as a binding in a numbered slot and hands that slot
 * number to the chart's axis. The internal methods that take an index then copy a change made
 * through that slot to every other live binding sharing its primary axis type. The last value
 * pushed is cached per axis type, so a repeated equal value stops early. Unlinked slots stay in
 * the list marked uninitialized and are reused, so slot numbers already handed out keep their
 * meaning until the list is cleared.
 */
namespace DataSeries {
  internal class PlotLinker {
    /// <summary>
    /// Position in this list is the slot number given to axes through SetLink; entries with
    /// IsInitialized false are holes that LinkAxis fills before appending.
    /// </summary>
    private CurveCollection bindings = new CurveCollection();

    /// <summary>
    /// Reference chart of the group: LinkAxis creates a binding for its primary axis before any
    /// other chart's, and UnlinkAxis empties the list once only its bindings remain.
    /// </summary>
    internal DynaPlot.DynaPlot anchorPlot = null;
    /// <summary>
    /// Shared margin width per edge, indexed by (int)Edge; UpdateMargins pushes it to every chart
    /// of the group.
    /// </summary>
    private int[] marginWidths = new int[4];

    /// <summary>
    /// Raised only around the temporary AutoScale in MergeAxisRange, so the ranges it produces are
    /// not copied to the other charts.
    /// </summary>
    private bool suppressPropagation = false;
    /// <summary>
    /// Indexed by (int)AxisType; starts at the same value LinkAxis writes to forget the last range,
    /// and lets PropagateAxisFrom drop a value equal to the last one sent.
    /// </summary>
    private double[] lastAxisFrom = new double[] {
      -1.23E-121,
      -1.23E-121,
      -1.23E-121
    };
    private double[] lastAxisTo = new double[] {
      -1.23E-121,
      -1.23E-121,
      -1.23E-121
    };
    private double lastCursorY = -1.23E-121;
    private double lastCursorX = -1.23E-121;

    /// <summary>
    /// Per primary axis type; starts false, so a first request to disable changes nothing.
    /// </summary>
    private bool[] cursorEnabled = new bool[3];

    /// <summary>
    /// Per primary axis type; starts at -1, so the first request for any other cursor index is
    /// passed on.
    /// </summary>
    private int[] activeCursorIndices = new int[] {
      -1,
      -1,
      -1
    };

    /// <summary>
    /// One flag for all axis types, unlike the per-type arrays above.
    /// </summary>
    private bool floatingCursor = false;

    public PlotLinker() {
    }

    internal void LinkAxis(DynaPlot.AxisType primaryAxis,
                           DynaPlot.DynaPlot plot,
                           DynaPlot.AxisType secondaryAxis) {
      // One binding per chart and secondary axis: a second link of the same axis is ignored,
      // whatever primary type it asks for.
      for (int i = 0; i < bindings.Count; i++) {
        if (!bindings[i].IsInitialized) {
          continue;
        }
        if (secondaryAxis == bindings[i].SecondaryAxisType &&
            bindings[i].Plot == plot) {
          return;
        }
      }

      // The anchor must have a binding for this primary type before others join. The recursive
      // call passes plot == anchorPlot and primary == secondary, so the guard below is false there
      // and it cannot recurse again.
      bool anchorLinked = false;
      for (int i = 0; i < bindings.Count; i++) {
        if (bindings[i].IsInitialized && bindings[i].Plot == anchorPlot &&
            bindings[i].PrimaryAxisType == primaryAxis) {
          anchorLinked = true;
          break;
        }
      }

      if (!anchorLinked && ! (plot == anchorPlot && primaryAxis == secondaryAxis)) {
        LinkAxis(primaryAxis, anchorPlot, primaryAxis);
      }

      DynaPlot.AxisType primaryType = primaryAxis;

      AxisBinding binding = new AxisBinding(
        primaryType, plot, secondaryAxis);

      int slot = -1;

      // Reusing the first hole keeps slot numbers small and leaves numbers held by other axes
      // unchanged.
      for (int i = 0; i < bindings.Count; i++) {
        if (bindings[i].IsInitialized) {
          continue;
        }
        slot = i;
        bindings[i] = binding;
        break;
      }

      if (slot < 0) {
        slot = bindings.Count;
        bindings.Add(binding);
      }

      DynaPlot.Axis axis = plot.Axes.GetAxis(secondaryAxis);
      axis.SetLink(this, slot);

      // The edges across the linked axis are set to a minimal margin. UpdateMargins later raises
      // them to the widest value in the group; the group's widths are forgotten, so that the
      // next value reported is passed on to every chart, this one included. So are the last
      // ranges sent, which may have changed while the axes were unlinked.
      for (int i = 0; i < lastAxisFrom.Length; i++)
        lastAxisFrom[i] = lastAxisTo[i] = -1.23E-121;
      if (primaryAxis == DynaPlot.AxisType.X) {
        SetMargin(plot, DynaPlot.Edge.Left, 1);
        SetMargin(plot, DynaPlot.Edge.Right, 1);
        marginWidths[(int) DynaPlot.Edge.Left] = marginWidths[(int) DynaPlot.Edge.Right] = 0;
      }
      else {
        SetMargin(plot, DynaPlot.Edge.Bottom, 1);
        SetMargin(plot, DynaPlot.Edge.Top, 1);
        marginWidths[(int) DynaPlot.Edge.Bottom] = marginWidths[(int) DynaPlot.Edge.Top] = 0;
      }

      // After a fresh start slot 0 holds the anchor's binding, because that binding is created
      // first. The new axis therefore starts with the anchor's range on the primary axis.
      AxisBinding first = bindings[0];
      double from = GetAxisFrom(first.Plot, primaryAxis);
      double to = GetAxisTo(first.Plot, primaryAxis);

      SetAxisFrom(plot, from, secondaryAxis);
      SetAxisTo(plot, to, secondaryAxis);
    }

    /// <summary>
    /// Only the first exact match is marked unused; its slot stays in place so the numbers held by
    /// other axes still point at the right bindings.
    /// </summary>
    internal void UnlinkAxis(DynaPlot.AxisType primaryAxis,
                             DynaPlot.DynaPlot plot,
                             DynaPlot.AxisType secondaryAxis) {
      for (int i = 0; i < bindings.Count; i++) {
        if (bindings[i].IsInitialized &&
            ReferenceEquals(bindings[i].Plot, plot) &&
            bindings[i].PrimaryAxisType == primaryAxis &&
            bindings[i].SecondaryAxisType == secondaryAxis) {
          bindings[i].IsInitialized = false;
          break;
        }
      }

      // Checks whether any live binding belongs to a chart other than the anchor.
      bool othersLinked = false;

      for (int i = 0; i < bindings.Count; i++) {
        if (bindings[i].IsInitialized) {
          if (!ReferenceEquals(bindings[i].Plot, anchorPlot)) {
            othersLinked = true;
            break;
          }
        }
      }

      // With only anchor bindings left, the list is emptied, so the next LinkAxis rebuilds the
      // anchor binding in slot 0.
      if (!othersLinked) {
        bindings.Clear();
      }

      // Detaches the axis so it no longer refers to this linker or a slot.
      DynaPlot.Axis axis = plot.Axes.GetAxis(secondaryAxis);
      axis.SetLink(null, 0);
    }

    private void SetMargin(DynaPlot.DynaPlot plot,
                           DynaPlot.Edge edge,
                           int value) {
      // Invalidate makes the chart repaint with the new margin.
      plot.Chart.MarginWidth[edge] = value;
      plot.Invalidate();
    }

    private void SetAxisFrom(DynaPlot.DynaPlot plot,
                             double value,
                             DynaPlot.AxisType axisType) {
      plot.Axes.GetAxis(axisType).From = value;
    }

    private void SetAxisTo(DynaPlot.DynaPlot plot,
                           double value,
                           DynaPlot.AxisType axisType) {
      plot.Axes.GetAxis(axisType).To = value;
    }

    private double GetAxisFrom(DynaPlot.DynaPlot plot, DynaPlot.AxisType axisType) {
      return plot.Axes.GetAxis(axisType).From;
    }

    private double GetAxisTo(DynaPlot.DynaPlot plot, DynaPlot.AxisType axisType) {
      return plot.Axes.GetAxis(axisType).To;
    }

    /// <summary>
    /// Records the width a slot reports for an edge and spreads the widest width of its
    /// primary-type group to every member. Example: stored 40, members 30 and 40. If the 40 member
    /// reports 50, that beats 40 and is used directly. If it reports 20 instead, its entry becomes
    /// 20 and the scan finds 30, so all charts drop to 30.
    /// </summary>
    internal void UpdateMargins(int index, DynaPlot.Edge edge, int value) {
      if (index >= bindings.Count) {
        return;
      }

      int maxWidth = 0;
      AxisBinding binding = bindings[index];
      DynaPlot.AxisType axisType = binding.PrimaryAxisType;

      binding.TickCounts[(int) edge] = value;

      // A value above the shared width is the new maximum at once; otherwise the whole group is
      // scanned, since the old maximum may have shrunk.
      if (value > marginWidths[(int) edge]) {
        maxWidth = value;
      }
      else {
        for (int i = 0; i < bindings.Count; i++) {
          if (!bindings[i].IsInitialized) {
            continue;
          }
          if (bindings[i].PrimaryAxisType != axisType) {
            continue;
          }
          if (bindings[i].TickCounts[(int) edge] <= maxWidth) {
            continue;
          }

          maxWidth = bindings[i].TickCounts[(int) edge];
        }
      }

      // Stopping when nothing changed spares every chart a repaint.
      if (marginWidths[(int) edge] == maxWidth) {
        return;
      }
      marginWidths[(int) edge] = maxWidth;

      for (int i = 0; i < bindings.Count; i++) {
        if (!bindings[i].IsInitialized) {
          continue;
        }
        if (bindings[i].PrimaryAxisType != axisType) {
          continue;
        }

        // The reporting chart is included here, so it receives the shared width too.
        SetMargin(bindings[i].Plot, edge, marginWidths[(int) edge]);
      }
    } // UpdateMargins

    /// <summary>
    /// Copies a new From value from the slot's secondary axis to the secondary axis of every other
    /// live binding with the same primary type. Those targets may be of different axis types.
    /// </summary>
    internal void PropagateAxisFrom(int index, double value, DynaPlot.AxisType axisType) {
      if (suppressPropagation || index >= bindings.Count) {
        return;
      }

      AxisBinding source = bindings[index];
      // Only a change on the axis this slot was linked through is passed on.
      if (source.SecondaryAxisType != axisType) {
        return;
      }

      DynaPlot.AxisType primaryType = source.PrimaryAxisType;

      // Exact comparison with the last value sent for this axis type, so repeated reports of the
      // same From do no further work.
      if (lastAxisFrom[(int) axisType] == value) {
        return;
      }

      lastAxisFrom[(int) axisType] = value;

      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        if (!bindings[i].IsInitialized) {
          continue;
        }

        DynaPlot.AxisType otherType = bindings[i].PrimaryAxisType;
        if (otherType != primaryType) {
          continue;
        }

        SetAxisFrom(bindings[i].Plot, value, bindings[i].SecondaryAxisType);
      }
    }

    /// <summary>
    /// Same as PropagateAxisFrom, for the To end of the range, with its own cache.
    /// </summary>
    internal void PropagateAxisTo(int index,
                                  double value,
                                  DynaPlot.AxisType axisType) {
      if (suppressPropagation) {
        return;
      }

      if (index >= bindings.Count) {
        return;
      }

      AxisBinding source = bindings[index];
      if (source.SecondaryAxisType != axisType) {
        return;
      }

      DynaPlot.AxisType primaryType = source.PrimaryAxisType;

      if (lastAxisTo[(int) axisType] == value) {
        return;
      }

      lastAxisTo[(int) axisType] = value;

      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        if (!bindings[i].IsInitialized) {
          continue;
        }

        AxisBinding binding = bindings[i];
        if (binding.PrimaryAxisType != primaryType) {
          continue;
        }

        SetAxisTo(binding.Plot, value,
                  binding.SecondaryAxisType);
      }
    }

    private void MoveCursorX(DynaPlot.DynaPlot plot, double value) {
      plot.Cursors.Move(value, plot.Cursors.PositionY);
    }

    private void MoveCursorY(DynaPlot.DynaPlot plot, double value) {
      plot.Cursors.Move(plot.Cursors.PositionX, value);
    }

    /// <summary>
    /// Records the value, then moves each other live chart of the group through MoveCursorX,
    /// leaving that chart's other cursor coordinate as it was.
    /// </summary>
    internal void SyncCursorY(int index, double value) {
      if (index >= bindings.Count) {
        return;
      }

      DynaPlot.AxisType primaryType = bindings[index].PrimaryAxisType;
      lastCursorY = value;
      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        if (bindings[i].IsInitialized &&
            bindings[i].PrimaryAxisType == primaryType) {
          MoveCursorX(bindings[i].Plot, value);
        }
      }
    }

    /// <summary>
    /// Records the value and moves each other live chart of the group through MoveCursorY. There is
    /// no equal-value check here.
    /// </summary>
    internal void SyncCursorX(int index, double value) {
      if (index >= bindings.Count) {
        return;
      }

      AxisBinding source = bindings[index];
      DynaPlot.AxisType primaryType = source.PrimaryAxisType;
      lastCursorX = value;
      for (int i = 0; i < bindings.Count; i++) {
        if (i != index) {
          if (bindings[i].PrimaryAxisType == primaryType) {
            if (bindings[i].IsInitialized) {
              MoveCursorY(bindings[i].Plot, value);
              continue;
            }
          }
        }
      }
    }

    private void EnableCursor(DynaPlot.DynaPlot plot, bool enabled) {
      plot.Cursors.Enable.State = enabled;
    }

    /// <summary>
    /// Spreads the source's cursor on/off state to the other charts of its primary type, skipping
    /// the call when the cached state already matches.
    /// </summary>
    internal void SetCursorEnabled(int index, bool enabled) {
      if (index >= bindings.Count) {
        return;
      }

      DynaPlot.AxisType primaryType = bindings[index].PrimaryAxisType;
      if (cursorEnabled[(int) primaryType] == enabled) {
        return;
      }

      cursorEnabled[(int) primaryType] = enabled;

      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        AxisBinding binding = bindings[i];
        if (!binding.IsInitialized) {
          continue;
        }

        if (binding.PrimaryAxisType != primaryType) {
          continue;
        }

        EnableCursor(binding.Plot, enabled);
      }
    }

    private void SetActiveCursorIndex(DynaPlot.DynaPlot plot, int cursorIndex) {
      plot.Cursors.ActiveCursorIndex = cursorIndex;
    }

    /// <summary>
    /// Spreads the active cursor index within the source's primary-type group, cached per type as
    /// in SetCursorEnabled.
    /// </summary>
    internal void SetActiveCursor(int index, int cursorIndex) {
      if (index >= bindings.Count) {
        return;
      }

      DynaPlot.AxisType primaryType = bindings[index].PrimaryAxisType;

      if (activeCursorIndices[(int) primaryType] == cursorIndex) {
        return;
      }

      activeCursorIndices[(int) primaryType] = cursorIndex;

      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        AxisBinding binding = bindings[i];
        if (!binding.IsInitialized) {
          continue;
        }

        if (binding.PrimaryAxisType != primaryType) {
          continue;
        }

        SetActiveCursorIndex(binding.Plot, cursorIndex);
      }
    }

    private void SetCursorFloating(DynaPlot.DynaPlot plot, bool floating) {
      plot.Cursors.Floating.State = floating;
    }

    /// <summary>
    /// The change is compared with the one shared flag but pushed only to bindings of the source's
    /// primary type.
    /// </summary>
    internal void SetFloatingCursor(int index, bool floating) {
      if (index >= bindings.Count) {
        return;
      }

      DynaPlot.AxisType primaryType = bindings[index].PrimaryAxisType;

      if (floatingCursor == floating) {
        return;
      }

      floatingCursor = floating;

      for (int i = 0; i < bindings.Count; i++) {
        if (i == index) {
          continue;
        }

        AxisBinding binding = bindings[i];
        if (!binding.IsInitialized) {
          continue;
        }

        if (binding.PrimaryAxisType != primaryType) {
          continue;
        }

        SetCursorFloating(binding.Plot, floating);
      }
    }

    internal void AutoScaleAxis(DynaPlot.DynaPlot plot, DynaPlot.AxisType axisType) {
      plot.Axes.GetAxis(axisType).AutoScale();
    }

    /// <summary>
    /// Sets the slot's range to the union of what AutoScale would give on every live axis of its
    /// primary-type group, then copies that range to the group.
    /// </summary>
    internal void MergeAxisRange(int index) {
      if (index >= bindings.Count) {
        return;
      }

      AxisBinding source = bindings[index];
      DynaPlot.AxisType primaryType = source.PrimaryAxisType;
      double rangeFrom = GetAxisFrom(source.Plot, primaryType);
      double rangeTo = GetAxisTo(source.Plot, primaryType);

      // The bounds start from the far side in the source's direction. Ascending starts with From
      // high and To low, so the min and max steps below replace them with the first real range; a
      // reversed axis starts the other way.
      if (rangeFrom < rangeTo) {
        rangeFrom = 1.23E+125;
        rangeTo = -1.23E+125;
      }
      else {
        rangeFrom = -1.23E+125;
        rangeTo = 1.23E+125;
      }

      for (int i = 0; i < bindings.Count; i++) {
        if (!bindings[i].IsInitialized) {
          continue;
        }
        if (bindings[i].PrimaryAxisType != primaryType) {
          continue;
        }

        AxisBinding binding = bindings[i];

        DynaPlot.AxisType axisType = binding.SecondaryAxisType;
        double oldFrom = GetAxisFrom(binding.Plot, axisType);
        double oldTo = GetAxisTo(binding.Plot, axisType);

        // The AutoScale result is read and then undone, so only the merged range ever reaches the
        // charts.
        suppressPropagation = true;
        AutoScaleAxis(binding.Plot, axisType);
        suppressPropagation = false;

        double scaledFrom = GetAxisFrom(binding.Plot, axisType);
        double scaledTo = GetAxisTo(binding.Plot, axisType);

        this.SetAxisFrom(binding.Plot, oldFrom, axisType);
        this.SetAxisTo(binding.Plot, oldTo, axisType);

        // Each member's range is merged in its own direction. Example: members 0..10 and -5..8
        // give -5..10.
        if (scaledFrom < scaledTo) {
          rangeFrom = DrawingUtils.minF(rangeFrom, scaledFrom);
          rangeTo = DrawingUtils.maxF(rangeTo, scaledTo);
        }
        else {
          rangeFrom = DrawingUtils.maxF(rangeFrom, scaledFrom);
          rangeTo = DrawingUtils.minF(rangeTo, scaledTo);
        }
      }

      // From is set and spread before To. Both go through the propagate methods, which skip the
      // source slot itself.
      this.SetAxisFrom(source.Plot, rangeFrom, source.SecondaryAxisType);
      PropagateAxisFrom(index, rangeFrom, source.SecondaryAxisType);
      this.SetAxisTo(source.Plot, rangeTo, source.SecondaryAxisType);
      PropagateAxisTo(index, rangeTo, source.SecondaryAxisType);
    } // MergeAxisRange
  } // class PlotLinker
} // namespace DataSeries
