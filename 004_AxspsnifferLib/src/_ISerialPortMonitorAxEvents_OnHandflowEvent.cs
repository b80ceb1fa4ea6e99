/*
 * Declares the handler delegate and args class for Handflow events. The constructor copies its
 * four int arguments into public fields of the same names, in the order the forwarder passes them.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnHandflowEventHandler(object sender, _ISerialPortMonitorAxEvents_OnHandflowEvent e);

	public class _ISerialPortMonitorAxEvents_OnHandflowEvent
	{
		public _ISerialPortMonitorAxEvents_OnHandflowEvent(int controlHandShake, int flowReplace, int xOnLimit, int xOffLimit)
		{
			this.controlHandShake = controlHandShake;
			this.flowReplace = flowReplace;
			this.xOnLimit = xOnLimit;
			this.xOffLimit = xOffLimit;
		}

		public int controlHandShake;

		public int flowReplace;

		public int xOnLimit;

		public int xOffLimit;
	}
}
