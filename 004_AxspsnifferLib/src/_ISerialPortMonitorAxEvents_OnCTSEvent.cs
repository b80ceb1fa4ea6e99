/*
 * Declares the CTS handler delegate and an args class holding the single bool passed to OnCTS.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnCTSEventHandler(object sender, _ISerialPortMonitorAxEvents_OnCTSEvent e);

	public class _ISerialPortMonitorAxEvents_OnCTSEvent
	{
		public _ISerialPortMonitorAxEvents_OnCTSEvent(bool bCts)
		{
			this.bCts = bCts;
		}

		public bool bCts;
	}
}
