/*
 * Declares the DTR handler delegate and an args class holding the single bool passed to OnDTR.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnDTREventHandler(object sender, _ISerialPortMonitorAxEvents_OnDTREvent e);

	public class _ISerialPortMonitorAxEvents_OnDTREvent
	{
		public _ISerialPortMonitorAxEvents_OnDTREvent(bool bDtr)
		{
			this.bDtr = bDtr;
		}

		public bool bDtr;
	}
}
