/*
 * Holds plot data containers: a numeric series that stays the formula origin + step * i until a
 * write turns it into an array, typed lists for actions, curve tracks and legend entries, and a
 * line clipper. Writes to the series go through Splice, which clamps the length and lets
 * PrepareRange resize, wrap or scroll the buffer according to StoreAction before copying the data
 * into the slot it returns. Two track lists of one curve are merged by sorting their crossing
 * positions and toggling one out-of-tolerance flag per list. Legend hit tests scan entries in
 * order, and the clipper trims integer segments to a box whose top has the smaller y.
 */
using System;
using System.Drawing;

namespace DataSeries
{
    internal class LinearSeries
    {
        /// <summary>
        /// Backing array, valid only once isMaterialized is set; until then every element is origin
        /// + step * index and nothing is stored.
        /// </summary>
        private double[] values;
        private bool isMaterialized;
        private int count;
        private double origin;
        private double step;

        internal LinearSeries()
        {
            isMaterialized = false;
            count = 0;
            origin = 0.0;
            step = 0.0;
        }

        /// <summary>
        /// Starts unmaterialized, so a series of any count takes no array memory until a value is
        /// written.
        /// </summary>
        internal LinearSeries(int count, double origin, double step)
        {
            isMaterialized = false;
            this.count = count;
            this.origin = origin;
            this.step = step;
        }

        /// <summary>
        /// A negative length, or one longer than data, becomes data.Length. Example for PATCH:
        /// count 10, start 8 and four values write indexes 8 and 9, then data[2] and data[3] go to
        /// indexes 0 and 1. A null data writes nothing and leaves the count unchanged.
        /// </summary>
        internal void Splice(double[] data, int start, int
length, StoreAction action)
        {
            if (data != null)
            {
                int wrapped = 0;
                int copyLength = length;
                if (length < 0)
                    copyLength = data.Length;
                else if (data.Length < length)
                    copyLength = data.Length;
                // writeStart is the first index to write to. wrapped receives how many trailing
                // elements wrap to the front.
                int writeStart = PrepareRange(start, ref copyLength, action, ref wrapped);
                for (int i = 0; i < copyLength; i++)
                    values[writeStart + i] = data[i];
                for (int j = 0; j < wrapped; j++)
                    values[j] = data[copyLength + j];
            }
        }

        /// <summary>
        /// Fixes the current formula values into an array of length count; after this, origin and
        /// step are not read again, so later resizes keep written values.
        /// </summary>
        private void Materialize()
        {
            this.values = new double[this.count];
            for (int i = 0; i < this.count; i++)
                this.values[i] = this.origin + (this.step * i);
            this.isMaterialized = true;
        }

        /// <summary>
        /// Always hands back a new array, so callers can change it without affecting the series.
        /// </summary>
        internal void ToArray(out double[] result)
        {
            result = new double[this.count];
            if (this.isMaterialized)
            {
                Array.Copy(this.values, result, this.count);
            }
            else
            {
                for (int i = 0; i < this.count; i++)
                    result[i] = this.origin + (this.step * i);
            }
        }

        /// <summary>
        /// Returns the write position and may shorten length, resize or shift the buffer. NEW first
        /// grows or shrinks the series to start + length. Any action fails with BadIndex if length
        /// exceeds the resulting count.
        /// </summary>
        private int PrepareRange(int start, ref int length, StoreAction action, ref int overflow)
        {
            // NEW ignores the current count: start 2 and length 3 give count 5, truncating or
            // zero-extending a stored buffer, or just extending the formula.
            if (action == StoreAction.NEW)
            {
                this.Resize(start + length);
            }
            overflow = 0;
            if (this.GetCount() < length)
            {
                throw new DynaPlot.Exception(DynaPlot.ErrorCode.BadIndex);
            }
            // Only PATCH wraps. Because of the <=, a range ending exactly at count gets overflow 0
            // and nothing wraps.
            if ((this.GetCount() <= (length + start)) &&
                (action == StoreAction.PATCH))
            {
                overflow = length - (this.GetCount() - start);
                length -= overflow;
            }
            // Materializing after the resize gives the array the new count.
            if (!this.isMaterialized)
            {
                this.Materialize();
            }
            if (action != StoreAction.PUSH)
            {
                return start;
            }
            // PUSH ignores start and scrolls: with count 5 and length 2, elements 2 to 4 move to 0
            // to 2 and the new data goes to 3 and 4, dropping the two oldest values.
            int kept = this.GetCount() - length;
            for (int i = 0; i < kept; i++)
            {
                this.values[i] = this.values[length + i];
            }
            return kept;
        }

        /// <summary>
        /// Reads never materialize, so a series that was never written stays formula-based.
        /// </summary>
        internal double GetValue(int index)
        {
            return (!this.isMaterialized ?
((this.origin + (this.step * index))) : this.values[index]);
        }

        internal void SetValue(int index, double value)
        {
            if (!this.isMaterialized)
            {
                this.Materialize();
            }
            this.values[index] = value;
        }

        internal int GetCount()
        {
            return this.count;
        }

        /// <summary>
        /// For a formula series only count changes, so new elements continue the line; a stored
        /// buffer keeps the first min(count, newCount) values and new slots are zero.
        /// </summary>
        internal void Resize(int newCount)
        {
            if (this.isMaterialized)
            {
                double[] resized = new double[newCount];

                double[] sourceArray = this.values;
                double[] destinationArray = resized;
                int length = DrawingUtils.minint(this.count, newCount);
                Array.Copy(sourceArray, destinationArray, length);
                this.values = resized;
            }
            this.count = newCount;
        }

        /// <summary>
        /// On a formula series any start and length produce values, continuing the line past count;
        /// a stored buffer is indexed directly.
        /// </summary>
        internal void Extract(int start, int length, out double[] result)
        {
            result = new double[length];
            if (!this.isMaterialized)
            {
                for (int j = 0; j < length; j++)
                    result[j] = this.origin + (this.step * (start + j));
            }
            else
            {
                for (int i = 0; i < length; i++)
                {
                    result[i] = this.values[start + i];
                }
            }
        }
    }

    /// <summary>
    /// Typed list of DynaPlot.ActionType values in insertion order; the indexer casts each stored
    /// item back.
    /// </summary>
    internal class ActionTypeCollection : System.Collections.CollectionBase
    {
        internal void AddAction(DynaPlot.ActionType action)
        {
            base.List.Add(action);
        }

        internal DynaPlot.ActionType this[int index]
        {
            get
            {
                return (DynaPlot.ActionType) base.List[index];
            }
        }
    }

    /// <summary>
    /// Pairs a BoundingBox target with an active flag; the parameterless constructor leaves Target
    /// at its default and IsActive false.
    /// </summary>
    internal class ItemState
    {
        internal bool IsActive;
        internal BoundingBox Target;

        internal ItemState()
        {
        }

        internal ItemState(BoundingBox target, bool isActive)
        {
            this.IsActive = isActive;
            this.Target = target;
        }
    }

    /// <summary>
    /// Typed list of CurveSettings; Merge reads each entry's Index as the number of points in that
    /// track.
    /// </summary>
    internal class TrackCollection : System.Collections.CollectionBase
    {
        public CurveSettings this[int index]
        {
            get
            {
                return (CurveSettings) base.List[index];
            }
        }

        internal void AddTrack(CurveSettings track)
        {
            base.List.Add(track);
        }

        /// <summary>
        /// Merges two track lists of one curve. Each list alternates in- and out-of-tolerance tracks,
        /// starting in tolerance; a track holds its point count and the crossing that ends it (the
        /// last track has none), and an empty list means the whole curve is in tolerance. A point of
        /// the result is out of tolerance where it is out in either list, so the result is split at
        /// the crossings of both where that state changes.
        /// </summary>
        internal static TrackCollection Merge(TrackCollection first, TrackCollection second)
        {
            if (first == null || first.Count == 0)
                return second;
            if (second == null || second.Count == 0)
                return first;

            // total comes from the first list only, so both lists must cover the same number of
            // points.
            System.Collections.ArrayList bounds = new System.Collections.ArrayList();
            int total = CollectBounds(first, 0, bounds);
            CollectBounds(second, 1, bounds);
            // Stable order along the curve: the first list's crossing comes first at a tie.
            bounds.Sort(System.Collections.Comparer.Default);

            TrackCollection result = new TrackCollection();
            bool[] outside = new bool[2];
            bool wasOutside = false;
            int start = 0;
            // Example: first list counts 3, 2, 5 give crossings at 3 and 5, second list counts 4,
            // 4, 2 give 4 and 8. At 3 the state goes out and a track of 3 is added; at 4 and 5 one
            // list is still out, so both are skipped; at 8 the state goes back in and a track of 5
            // is added; the final track is 2.
            foreach (TrackBound bound in bounds)
            {
                outside[bound.Source] = !outside[bound.Source];
                bool isOutside = outside[0] || outside[1];
                if (isOutside == wasOutside)
                    continue;
                // The new track ends at this crossing and takes its range, colour and style from
                // the input track that ends here.
                result.AddTrack(new CurveSettings(bound.Position - start, bound.Track.Minimum, bound.Track.Maximum,
                    bound.Track.Color, bound.Track.Style));
                start = bound.Position;
                wasOutside = isOutside;
            }
            // The result's counts sum to total. When no crossing changes the combined state the
            // result stays empty, which again means fully in tolerance.
            if (result.Count > 0)
                result.AddTrack(new CurveSettings(total - start, 0.0, 0.0));
            return result;
        }

        /// <summary>
        /// Positions are running sums of track counts, so each bound is the point index where its
        /// track ends; the last track adds to the total but yields no bound. order is bounds.Count
        /// before the add, so every bound of source 0 has a lower order than any of source 1.
        /// </summary>
        private static int CollectBounds(TrackCollection tracks, int source, System.Collections.ArrayList bounds)
        {
            int position = 0;
            for (int i = 0; i < tracks.Count; i++)
            {
                position += tracks[i].Index;
                if (i < tracks.Count - 1)
                    bounds.Add(new TrackBound(position, source, bounds.Count, tracks[i]));
            }
            return position;
        }

        private class TrackBound : System.IComparable
        {
            internal readonly int Position;
            internal readonly int Source;
            private readonly int order;
            internal readonly CurveSettings Track;

            internal TrackBound(int position, int source, int order, CurveSettings track)
            {
                Position = position;
                Source = source;
                this.order = order;
                Track = track;
            }

            /// <summary>
            /// Sorts by position, then by insertion order.
            /// </summary>
            public int CompareTo(object other)
            {
                TrackBound bound = (TrackBound) other;
                if (Position != bound.Position)
                    return Position.CompareTo(bound.Position);
                return order.CompareTo(bound.order);
            }
        }
    }

    internal class HitTestCollection : System.Collections.CollectionBase
    {
        internal int LastHitIndex = -1;

        public LegendEntry this[int index]
        {
            get
            {
                return (LegendEntry) base.List[index];
            }
        }

        internal void AddHitItem(LegendEntry item)
        {
            base.List.Add(item);
        }

        /// <summary>
        /// Returns the first selectable entry whose Bounds contain point, so where entries overlap
        /// the earlier-added one wins; -1 when none match.
        /// </summary>
        internal int IndexOfHit(Point point)
        {
            int count = base.List.Count;
            for (int i = 0; i < count; i++)
            {
                if (((LegendEntry) base.List[i]).IsSelectable() &&
                    ((LegendEntry) base.List[i]).Bounds.Contains(point))
                {
                    return i;
                }
            }
            return -1;
        }
    }

    /// <summary>
    /// Clips segments against a rectangle using four-bit outcodes, one bit per edge.
    /// </summary>
    internal class LineClipper
    {
        private const int OutLeft = 1;
        private const int OutRight = 2;
        private const int OutBottom = 4;
        private const int OutTop = 8;

        private LineClipper()
        {
        }

        /// <summary>
        /// Trims the segment in place. Returns true with the ref endpoints clipped, or false when
        /// the segment lies wholly beyond one edge; on false the endpoints may already have been
        /// moved partway.
        /// </summary>
        internal static bool ClipLine(ref int x1, ref int
y1, ref int x2, ref int y2, int left,
int right, int bottom, int top)
        {
            int x = x1;
            int y = y1;
            byte code1 = ComputeOutcode(x1, y1, left, right, bottom, top);
            byte code2 = ComputeOutcode(x2, y2, left, right, bottom, top);
            while (true)
            {
                if ((code1 == 0) && (code2 == 0))
                {
                    return true;
                }
                // Both ends beyond the same edge means no part of the segment can be inside.
                if ((code1 & code2) != 0)
                {
                    return false;
                }
                // Moves the endpoint that is outside, code1 first, onto an edge. Integer division
                // truncates toward zero, so clipped points can be off by a pixel.
                byte code = (code1 != 0) ? code1 : code2;
                if ((code & OutTop) != 0)
                {
                    // y2 - y1 is not zero here: only one endpoint has OutTop set, since a shared
                    // bit would have rejected the line.
                    x = x1 + (x2 - x1) * (top - y1) / (y2 - y1);
                    y = top;
                }
                else if ((code & OutBottom) != 0)
                {
                    x = x1 + (x2 - x1) * (bottom - y1) / (y2 - y1);
                    y = bottom;
                }
                // This is not an else branch of the vertical checks: for a corner code the left or
                // right intersection overwrites the top or bottom one, and the next pass clips
                // again if the point is still out.
                if ((code & OutLeft) != 0)
                {
                    y = y1 + (y2 - y1) * (left - x1) / (x2 - x1);
                    x = left;
                }
                else if ((code & OutRight) != 0)
                {
                    y = y1 + (y2 - y1) * (right - x1) / (x2 - x1);
                    x = right;
                }
                if (code == code1)
                {
                    x1 = x;
                    y1 = y;
                    code1 = ComputeOutcode(x1, y1, left, right, bottom, top);
                }
                else
                {
                    x2 = x;
                    y2 = y;
                    code2 = ComputeOutcode(x2, y2, left, right, bottom, top);
                }
            }
        }

        /// <summary>
        /// Bit values match the constants: x below left sets 1 and above right sets 2; y below top
        /// sets 8 and above bottom sets 4, so top is the smaller y, as in screen coordinates.
        /// Points on an edge count as inside.
        /// </summary>
        private static byte ComputeOutcode(int x, int y, int
left, int right, int bottom, int top)
        {
            byte outcode = 0;
            if (x < left)
            {
                outcode = 1;
            }
            else if (x > right)
            {
                outcode = 2;
            }
            if (y < top)
            {
                outcode = (byte) (outcode | 8);
            }
            else if (y > bottom)
            {
                outcode = (byte) (outcode | 4);
            }
            return outcode;
        }
    }
}
