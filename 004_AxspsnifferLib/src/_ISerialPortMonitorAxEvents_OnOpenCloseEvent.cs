/*
 * Declares the handler delegate and args class that carry the open flag and path string from
 * OnOpenClose to subscribers. The path is stored as passed, null included.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnOpenCloseEventHandler(object sender, _ISerialPortMonitorAxEvents_OnOpenCloseEvent e);

	public class _ISerialPortMonitorAxEvents_OnOpenCloseEvent
	{
		public _ISerialPortMonitorAxEvents_OnOpenCloseEvent(bool bOpen, string szPath)
		{
			this.bOpen = bOpen;
			this.szPath = szPath;
		}

		public bool bOpen;

		public string szPath;
	}
}
