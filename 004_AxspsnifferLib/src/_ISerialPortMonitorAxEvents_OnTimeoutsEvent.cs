/*
 * Declares the handler delegate and args class for Timeouts events. The constructor stores its
 * five int arguments by position, three read values then two write values, so callers must pass
 * them in that order. The forwarder does so, using the same parameter names.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnTimeoutsEventHandler(object sender, _ISerialPortMonitorAxEvents_OnTimeoutsEvent e);

	public class _ISerialPortMonitorAxEvents_OnTimeoutsEvent
	{
		public _ISerialPortMonitorAxEvents_OnTimeoutsEvent(int readIntervalTimeout, int readTotalTimeoutMultiplier, int readTotalTimeoutConstant, int writeTotalTimeoutMultiplier, int writeTotalTimeoutConstant)
		{
			this.readIntervalTimeout = readIntervalTimeout;
			this.readTotalTimeoutMultiplier = readTotalTimeoutMultiplier;
			this.readTotalTimeoutConstant = readTotalTimeoutConstant;
			this.writeTotalTimeoutMultiplier = writeTotalTimeoutMultiplier;
			this.writeTotalTimeoutConstant = writeTotalTimeoutConstant;
		}

		public int readIntervalTimeout;

		public int readTotalTimeoutMultiplier;

		public int readTotalTimeoutConstant;

		public int writeTotalTimeoutMultiplier;

		public int writeTotalTimeoutConstant;
	}
}
