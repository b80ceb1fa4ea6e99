/*
 * Declares the RTS handler delegate and an args class holding the single bool passed to OnRTS.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnRTSEventHandler(object sender, _ISerialPortMonitorAxEvents_OnRTSEvent e);

	public class _ISerialPortMonitorAxEvents_OnRTSEvent
	{
		public _ISerialPortMonitorAxEvents_OnRTSEvent(bool bRts)
		{
			this.bRts = bRts;
		}

		public bool bRts;
	}
}
