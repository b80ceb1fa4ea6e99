/*
 * Declares the handler delegate and args class that pass OnRead's untyped data object to
 * subscribers unchanged.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnReadEventHandler(object sender, _ISerialPortMonitorAxEvents_OnReadEvent e);

	public class _ISerialPortMonitorAxEvents_OnReadEvent
	{
		public _ISerialPortMonitorAxEvents_OnReadEvent(object data)
		{
			this.data = data;
		}

		public object data;
	}
}
