/*
 * Declares the handler delegate and args class for Irp events, whose constructor copies seven
 * values into public fields.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnIrpEventHandler(object sender, _ISerialPortMonitorAxEvents_OnIrpEvent e);

	public class _ISerialPortMonitorAxEvents_OnIrpEvent
	{
		public _ISerialPortMonitorAxEvents_OnIrpEvent(int majorFunction, int ioControlCode, bool bUpDown, int status, object data, int lowTimestamp, int highTimestamp)
		{
			this.majorFunction = majorFunction;
			this.ioControlCode = ioControlCode;
			this.bUpDown = bUpDown;
			this.status = status;
			this.data = data;
			this.lowTimestamp = lowTimestamp;
			this.highTimestamp = highTimestamp;
		}

		public int majorFunction;

		public int ioControlCode;

		public bool bUpDown;

		public int status;

		/// <summary>
		/// Holds the same object reference the forwarder received, so handlers see the caller's
		/// object rather than a copy.
		/// </summary>
		public object data;

		public int lowTimestamp;

		public int highTimestamp;
	}
}
