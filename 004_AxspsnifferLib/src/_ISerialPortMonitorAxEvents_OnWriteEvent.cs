/*
 * Declares the handler delegate and args class that pass OnWrite's untyped data object to
 * subscribers unchanged.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnWriteEventHandler(object sender, _ISerialPortMonitorAxEvents_OnWriteEvent e);

	public class _ISerialPortMonitorAxEvents_OnWriteEvent
	{
		public _ISerialPortMonitorAxEvents_OnWriteEvent(object data)
		{
			this.data = data;
		}

		public object data;
	}
}
