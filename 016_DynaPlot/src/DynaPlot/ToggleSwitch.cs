/*
 * Holds an on/off flag and calls the handler with the new state and itself whenever Toggle runs or
 * State is set, even when the value does not change.
 */
namespace DynaPlot
	{
	public class ToggleSwitch
		{
		private bool bState;
		private DynaPlot.ToggleSwitchHandler Action;

		public void Toggle()
			{
			bState = !bState;
			Action(bState, this);
			}

		public bool State
			{
			get { return bState; }
			set
				{
				bState = value;
				Action(bState, this);
				}
			}


		internal bool IsOn()
			{
			return bState;
			}

		internal bool IsOff()
			{
			return !bState;
			}


		internal ToggleSwitch(bool bState, DynaPlot.ToggleSwitchHandler Action)
			{
			this.bState = bState;
			this.Action = Action;
			}
		}
	}
