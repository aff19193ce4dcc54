using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DynaPlot.Text;

namespace DynaPlot
{
	//==============================================================
	//	class Markers
	//==============================================================
	/// <summary>
	/// Holds collection Marker objects.
	/// </summary>
	public class Markers: CollectionBase
	{
		private DynaPlot.BoolChangedHandler	m_redrawHandler;
		private TextDescriptor	m_textDescriptor;
		internal int			lastHitIndex	= -1;

		internal Markers( TextDescriptor textProps, DynaPlot.BoolChangedHandler redrawHandler )
		{
			m_textDescriptor = textProps;
			m_redrawHandler	= redrawHandler;
		}

		//==============================================================
		/// <summary>
		/// Returns Marker at given position in the Markers collection.
		/// </summary>
		/// <param name="index">The index of the Marker of interest.</param>
		/// <returns>Marker.</returns>
		public Marker this[int index]
		{
			get
			{
				return (Marker)base.List[index];
			}
		}
		
		/// <summary>
		/// Adds Marker to the Markers collection and returns it.
		/// </summary>
		/// <returns>New Marker.</returns>
		public Marker Add( double dInitialX, double dInitialY, System.Drawing.Color color, MarkerType inMarkerType )
		{
			Marker marker = new Marker( dInitialX, dInitialY, color, inMarkerType, m_textDescriptor, m_redrawHandler );

			RegisterMarker( marker );
			m_redrawHandler( false );

			return marker;
		}

		internal void RegisterMarker( Marker marker )
		{
			// The new marker's Index equals its position, so Index matches the list position as
			// long as markers are only added here and removed through RemoveAt.
			marker.Index = base.List.Count;
			base.List.Add( marker );			
		}

		//==============================================================
		/// <summary>
		/// Removes Marker from the Markers collection.
		/// </summary>
		/// <param name="index">The index of the Marker of interest.</param>
		public void RemoveAt( int index )
		{
			// Any removal can shift positions, so a remembered hit position would no longer point
			// at the same marker.
			lastHitIndex = -1;

			// An out-of-range index shows a message box and returns without removing anything;
			// lastHitIndex has already been reset either way.
			if ( index > this.Count - 1 || index < 0 )
			{
				MessageBox.Show( TextShifter.ShiftCharacters( "\uEA41\uF163\uF868\uFF50\u0658\u0D52\u144A\u1B03\u224D\u293E\u304C\u3742\u3E39\u4543\u4BEE\u5334\u5A36\u6129\u6827\u6F37\u75DD", 1548282360 ) );
				return;
			}

			// The stored Index is read before removal because the renumbering below compares every
			// remaining marker against it.
			int removedIndex = this[index].Index;

			base.List.RemoveAt( index );

			// lower the indices of all markers above this one (to fill gap left by removed marker)
			for ( int i = 0; i < base.List.Count; i++ )
			{
				Marker marker1 = (Marker)base.List[i];

				// Markers whose Index was above the removed one move down by one; for example
				// removing Index 2 from 0..4 leaves 0,1,2,3.
				if ( marker1.Index >= removedIndex )
				{
					marker1.Index--;
				}
			}

			m_redrawHandler( false );
		}

		/// <summary>
		/// Removes all elements from the Markers collection.
		/// </summary>
		public void Clear()
		{
			// Reset for the same reason as in RemoveAt, since no hit position survives an empty
			// list.
			lastHitIndex = -1;

			while ( base.List.Count > 0 )
				base.List.RemoveAt( 0 );

			m_redrawHandler( false );
		}		

		//==============================================================
		internal void AdjustMarkers( int index, double x )
		{
			int nCount = base.List.Count;

			for ( int i = 0; i < nCount; i++ )
			{
				Marker marker1 = (Marker)base.List[i];

				// Every marker is passed the same index and x value, so each marker's text is
				// refreshed in one pass.
				marker1.UpdateTextValue( index, x );
			}
		}


		//==============================================================
		/// <summary>
		/// Perform hit test on all markers.
		/// </summary>
		/// <param name="xPos">The x display coordinate.</param>
		/// <param name="yPos">The y display coordinate.</param>
		/// <returns>Markers index of hit marker, or -1 if no hit.</returns>
		public int HitTest( int xPos, int yPos )
		{
			Point point = new Point( xPos, yPos );

			for ( int index = 0; index < this.Count; ++index )
			{
				Marker	marker = this[index];

				// skip inactive markers
				if ( marker.Active == false )
					continue;

				// Markers are tested in list order and the first match wins, so with overlapping
				// bounds the lowest position is returned.
				if ( marker.bounds.Contains(point) )
					return index;
			}

			// Also returned for an empty collection.
			return -1;
		}
	}
}
