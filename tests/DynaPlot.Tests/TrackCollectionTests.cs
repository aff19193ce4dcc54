/*
 * Checks how TrackCollection.Merge joins two track lists into one. Each list alternates between
 * runs in tolerance and runs out of tolerance, starting with a run in tolerance. Index holds each
 * run's point count.
 */
using DataSeries;
using Xunit;

namespace DynaPlot.Tests
{
	public class TrackCollectionTests
	{
		static TrackCollection Tracks(params int[] counts)
		{
			var tracks = new TrackCollection();
			for (int i = 0; i < counts.Length; i++)
				tracks.AddTrack(new CurveSettings(counts[i], i + 0.5, i * 10.0));
			return tracks;
		}

		static int[] Counts(TrackCollection tracks)
		{
			var counts = new int[tracks.Count];
			for (int i = 0; i < tracks.Count; i++)
				counts[i] = tracks[i].Index;
			return counts;
		}

		[Fact]
		public void MergeJoinsOverlappingOutOfToleranceRuns()
		{
			// first: out from point 5 to 8, second: out from point 7 to the end (10 points)
			TrackCollection merged = TrackCollection.Merge(Tracks(5, 3, 2), Tracks(7, 3));
			// The out-of-tolerance runs at points 5 to 8 and 7 to 10 overlap, so they become one
			// run from 5 to the end.
			Assert.Equal(new[] { 5, 5 }, Counts(merged));
			Assert.Equal(0.5, merged[0].Minimum);
		}

		[Fact]
		public void MergeKeepsSeparateRunsAndAnEmptyListMeansAllInTolerance()
		{
			Assert.Equal(new[] { 2, 2, 4, 2 }, Counts(TrackCollection.Merge(Tracks(2, 2, 6), Tracks(8, 2))));
			TrackCollection only = Tracks(3, 7);
			// Merging with an empty list returns the other list itself, not a copy.
			Assert.Same(only, TrackCollection.Merge(new TrackCollection(), only));
		}
	}
}
