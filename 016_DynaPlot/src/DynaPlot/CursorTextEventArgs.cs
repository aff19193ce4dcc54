using System;
using System.IO;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;


namespace DynaPlot
{
	//==============================================================
	//	class NeedCursorTextEventArgs
	//==============================================================
	/// <summary>
	/// NeedCursorTextEventArgs contains information for NeedCursorText event.
	/// </summary>
	public class NeedCursorTextEventArgs: EventArgs
	{
		private int						m_XCursorIndex;
		private int						m_iXCurveNumber;
		private int						m_XCurveIndex;
		private double					m_X;
		private double					m_Y;
		private Color					m_Color;
		private string					m_CursorText;


//==============================================================
		internal NeedCursorTextEventArgs
		(
			int				XCursorIndex,
			int				iXCurveNumber,
			int				XCurveIndex,
			double			X,
			double			Y,
			System.Drawing.Color color,
			ref string		CursorText
		)
//==============================================================
		{
			// Parameter order is cursor index, curve number, curve index, which differs from the
			// order of the fields and properties below.
			m_XCursorIndex = XCursorIndex;
			m_iXCurveNumber = iXCurveNumber;
			m_XCurveIndex = XCurveIndex;
			m_X = X;
			m_Y = Y;
			m_Color = color;
			// CursorText starts as the caller's string; a handler replaces it through the setter,
			// and the caller has to read the property back because the ref parameter is only
			// copied here.
			m_CursorText = CursorText;
		}


		/// <summary>
		/// Zero-based index of the selected cursor, identifying the data set for which the text is required.
		/// </summary>
		public int CursorIndex
		{
			get {return m_XCursorIndex;}
		}

		/// <summary>
		/// Zero-based index of the selected data set, identifying the data set for which the text is required.
		/// </summary>
		public int CurveIndex
		{
			get {return m_XCurveIndex;}
		}

		/// <summary>
		/// Zero-based index of the data set within the cursor, for which the text is required.
		/// </summary>
		public int CurveNumber
		{
			get {return m_iXCurveNumber;}
		}
		/// <summary>
		/// X coordinate (plot units) of the data point that the marker is located on.
		/// </summary>
		public double X
		{
			get {return m_X;}
		}

		/// <summary>
		/// Y coordinate (plot units) of the data point that the marker is located on.
		/// </summary>
		public double Y
		{
			get {return m_Y;}
		}


		/// <summary>
		/// Color used to render the marker.
		/// </summary>
		public Color Color
		{
			get {return m_Color;}
		}

		/// <summary>
		/// Format this string if the X value on the GraphControl is to be replaced.
		/// </summary>
		public string CursorText
		{
			get {return m_CursorText;}
			set {m_CursorText = value;}
		}

	}	// public class NeedCursorTextEventArgs : EventArgs

	//==============================================================
	//	class NeedCursorDeltaTextEventArgs
	//==============================================================
	/// <summary>
	/// Contains information for NeedCursorDeltaText event.
	/// </summary>
	public class NeedCursorDeltaTextEventArgs: EventArgs
	{
		private int						m_iYCursorIndex0;
		private int						m_iYCursorIndex1;
		private double					m_X0;
		private double					m_Y0;
		private double					m_X1;
		private double					m_Y1;
		private Color					m_Color0;
		private Color					m_Color1;
		private string					m_CursorText;


//==============================================================
		internal NeedCursorDeltaTextEventArgs
		(
			int					yCursorIndex0,
			int					yCursorIndex1,
			double				X0,
			double				X1,
			double				Y0,
			double				Y1,
			System.Drawing.Color Color0,
			System.Drawing.Color Color1,
			ref string			CursorText
		)
//==============================================================
		{
			// The constructor takes X0, X1 and then Y0, Y1, unlike the X0, Y0 order of the
			// properties, so arguments must be passed in this grouped order.
			m_iYCursorIndex0 = yCursorIndex0;
			m_iYCursorIndex1 = yCursorIndex1;
			m_X0 = X0;
			m_X1 = X1;
			m_Y0 = Y0;
			m_Y1 = Y1;
			m_Color0 = Color0;
			m_Color1 = Color1;
			// Same rule as NeedCursorTextEventArgs: the replacement text comes back only through
			// the CursorText property.
			m_CursorText = CursorText;
		}

		/// <summary>
		/// Zero-based index of the selected cursor within the first data set.
		/// </summary>
		public int	CurveIndex0
		{
			get {return m_iYCursorIndex0;}
		}

		/// <summary>
		/// Zero-based index of the selected cursor within the second data set.
		/// </summary>
		public int	CurveIndex1
		{
			get {return m_iYCursorIndex1;}
		}

		/// <summary>
		/// X coordinate (plot units) of the data point that the first marker is located on.
		/// </summary>
		public double X0
		{
			get {return m_X0;}
		}

		/// <summary>
		/// Y coordinate (plot units) of the data point that the first marker is located on.
		/// </summary>
		public double Y0
		{
			get {return m_Y0;}
		}

		/// <summary>
		/// X coordinate (plot units) of the data point that the second marker is located on.
		/// </summary>
		public double X1
		{
			get {return m_X1;}
		}

		/// <summary>
		/// Y coordinate (plot units) of the data point that the second marker is located on.
		/// </summary>
		public double Y1
		{
			get {return m_Y1;}
		}


		/// <summary>
		/// Color used to render the first marker.
		/// </summary>
		public System.Drawing.Color Color0
		{
			get {return m_Color0;}
		}

		/// <summary>
		/// Color used to render the second marker.
		/// </summary>
		public System.Drawing.Color Color1
		{
			get {return m_Color1;}
		}

		/// <summary>
		/// Format this string if the X value on the GraphControl is to be replaced.
		/// </summary>
		public string CursorText
		{
			get {return m_CursorText;}
			set {m_CursorText = value;}
		}

	}	// public class NeedCursorDeltaTextEventArgs : EventArgs

	//==============================================================
	//	class Pens
	//==============================================================
	/// <summary>
	/// Contains pen definitions for each component of the plot.
	/// </summary>
	public class Pens
	{
		private DynaPlot		m_dynaPlot;


		internal Pens( DynaPlot pw )
		{
			m_dynaPlot = pw;
		}

		/// <summary>
		/// Pen style for the XMajor ticks.
		/// </summary>
		public PenStyle XMajor
		{
			get
			{
				return m_dynaPlot.primaryStyle;
			}
			set
			{
				// The change handler is set again after every assignment so that edits to the new
				// style reach the plot's context.
				m_dynaPlot.primaryStyle = value;
				m_dynaPlot.primaryStyle.SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the XMinor ticks.
		/// </summary>
		public PenStyle XMinor
		{
			get
			{
				return m_dynaPlot.secondaryStyle;
			}
			set
			{
				m_dynaPlot.secondaryStyle = value;
				m_dynaPlot.secondaryStyle.SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the major ticks on the Y axis.
		/// </summary>
		public PenStyle YMajor
		{
			get
			{
				// The Y axis uses position 0 in seriesStyles and the Y1 axis uses position 1;
				// bandStyles follows the same order for minor ticks.
				return m_dynaPlot.seriesStyles[0];
			}
			set
			{
				m_dynaPlot.seriesStyles[0] = value;
				m_dynaPlot.seriesStyles[0].SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the minor ticks on the Y axis.
		/// </summary>
		public PenStyle YMinor
		{
			get
			{
				return m_dynaPlot.bandStyles[0];
			}
			set
			{
				m_dynaPlot.bandStyles[0] = value;
				m_dynaPlot.bandStyles[0].SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the major ticks on the Y1 axis.
		/// </summary>
		public PenStyle Y1Major
		{
			get
			{
				return m_dynaPlot.seriesStyles[1];
			}
			set
			{
				m_dynaPlot.seriesStyles[1] = value;
				m_dynaPlot.seriesStyles[1].SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the minor ticks on the Y1 axis.
		/// </summary>
		public PenStyle Y1Minor
		{
			get
			{
				return m_dynaPlot.bandStyles[1];
			}
			set
			{
				m_dynaPlot.bandStyles[1] = value;
				m_dynaPlot.bandStyles[1].SetChangeHandler( m_dynaPlot.Context );
			}
		}


		/// <summary>
		/// Pen style for the Active cursor.
		/// </summary>
		public PenStyle ActiveCursor
		{
			get
			{
				// ActiveCursor maps to LockPen and InactiveCursor maps to CursorPen.
				return m_dynaPlot.LockPen;
			}
			set
			{
				m_dynaPlot.LockPen = value;
				m_dynaPlot.LockPen.SetChangeHandler( m_dynaPlot.Context );
			}
		}

		/// <summary>
		/// Pen style for the Inactive cursor.
		/// </summary>
		public PenStyle InactiveCursor
		{
			get
			{
				return m_dynaPlot.CursorPen;
			}
			set
			{
				m_dynaPlot.CursorPen = value;
				m_dynaPlot.CursorPen.SetChangeHandler( m_dynaPlot.Context );
			}
		}


		//==============================================================
		internal void WriteTo( BinaryWriter	stream )
		//==============================================================
		{
			// The version number comes first so ReadFrom can reject a stream whose layout it does
			// not know before reading any pen data.
			int iVersion = 1;

			stream.Write( iVersion );

			// The pens are written in a fixed order that ReadFrom repeats exactly; adding,
			// removing or reordering a pen here requires the same change there and a new version
			// number.
			XMajor.WriteBinary( stream );
			XMinor.WriteBinary( stream );
			YMajor.WriteBinary( stream );
			YMinor.WriteBinary( stream );
			Y1Major.WriteBinary( stream );
			Y1Minor.WriteBinary( stream );
			ActiveCursor.WriteBinary( stream );
			InactiveCursor.WriteBinary( stream );
		}

		//==============================================================
		internal void ReadFrom( BinaryReader	stream )
		//==============================================================
		{
			int iVersion = stream.ReadInt32();

			// Only version 1 is accepted; any other value throws before any pen is read, so the
			// current pens are left unchanged.
			if ( iVersion != 1 )
				throw new Exception(ErrorCode.BadFileFormat);

			{
				// Each pen is read into the style already held by the plot rather than replaced,
				// so its change handler set by the property setter stays attached.
				XMajor.ReadBinary( stream );
				XMinor.ReadBinary( stream );
				YMajor.ReadBinary( stream );
				YMinor.ReadBinary( stream );
				Y1Major.ReadBinary( stream );
				Y1Minor.ReadBinary( stream );
				ActiveCursor.ReadBinary( stream );
				InactiveCursor.ReadBinary( stream );
			}
		}


	}

}
