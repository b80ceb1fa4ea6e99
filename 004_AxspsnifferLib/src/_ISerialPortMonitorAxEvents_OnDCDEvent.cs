/*
 * Declares the DCD handler delegate and an args class holding the single bool passed to OnDCD.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnDCDEventHandler(object sender, _ISerialPortMonitorAxEvents_OnDCDEvent e);

	public class _ISerialPortMonitorAxEvents_OnDCDEvent
	{
		public _ISerialPortMonitorAxEvents_OnDCDEvent(bool bDcd)
		{
			this.bDcd = bDcd;
		}

		public bool bDcd;
	}
}
