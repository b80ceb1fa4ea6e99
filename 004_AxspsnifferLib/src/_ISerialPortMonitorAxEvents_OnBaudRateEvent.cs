/*
 * Declares the handler delegate and args class that hand the reported baud rate, as one int, to
 * BaudRate subscribers.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnBaudRateEventHandler(object sender, _ISerialPortMonitorAxEvents_OnBaudRateEvent e);

	public class _ISerialPortMonitorAxEvents_OnBaudRateEvent
	{
		public _ISerialPortMonitorAxEvents_OnBaudRateEvent(int lBaudrate)
		{
			this.lBaudrate = lBaudrate;
		}

		public int lBaudrate;
	}
}
