/*
 * Declares the DSR handler delegate and an args class holding the single bool passed to OnDSR.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnDSREventHandler(object sender, _ISerialPortMonitorAxEvents_OnDSREvent e);

	public class _ISerialPortMonitorAxEvents_OnDSREvent
	{
		public _ISerialPortMonitorAxEvents_OnDSREvent(bool bDsr)
		{
			this.bDsr = bDsr;
		}

		public bool bDsr;
	}
}
