/*
 * Wraps a System.Threading.Timer that is created when enabled and disposed when disabled. It keeps
 * the callback, its state object and the period so the timer can be rebuilt. The interval serves
 * as both the first delay and the repeat period, in milliseconds.
 */
using System;
using System.Threading;

namespace DynaPlot
	{
	public class Timer
		{
		bool TimerEnabled = false;
		int TimerInterval = 1;
		System.Threading.Timer DynaPlotTimer = null;
		TimerCallback TimerCallbackFunction = null;
		object Data;

		public bool Enable
			{
			get
				{
				return TimerEnabled;
				}
			set
				{
				TimerEnabled = value;
				if (TimerEnabled)
					{
					if (DynaPlotTimer != null)
						DynaPlotTimer.Change(TimerInterval, TimerInterval);
					else
						DynaPlotTimer = new System.Threading.Timer(TimerCallbackFunction, Data, TimerInterval, TimerInterval);
					}
				else
					{
					if (DynaPlotTimer != null)
						{
						DynaPlotTimer.Dispose();
						DynaPlotTimer = null;
						}
					}
				}
			}

		public int Interval
			{
			get
				{
				return TimerInterval;
				}
			set
				{
				TimerInterval = value;
				// Re-runs the Enable setter so a running timer picks up the new period. While the
				// timer is disabled, the value is only stored.
				if (TimerEnabled)
					Enable = this.TimerEnabled;
				}
			}

		/// <summary>
		/// Does not start the timer; Enable must be set first.
		/// </summary>
		internal Timer(TimerCallback t, object DataObj)
			{
			TimerCallbackFunction = t;
			this.Data = DataObj;
			}
		}

	public class TimerEventArgs : System.EventArgs
		{
		internal TimerEventArgs()
			{
			}
		}
	}
