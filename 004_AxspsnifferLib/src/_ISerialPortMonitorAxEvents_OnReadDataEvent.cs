/*
 * Declares the handler delegate and args class for ReadData events.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnReadDataEventHandler(object sender, _ISerialPortMonitorAxEvents_OnReadDataEvent e);

	public class _ISerialPortMonitorAxEvents_OnReadDataEvent
	{
		public _ISerialPortMonitorAxEvents_OnReadDataEvent(byte buffer, int count)
		{
			this.buffer = buffer;
			this.count = count;
		}

		/// <summary>
		/// Handlers may overwrite this field, and the forwarder copies it back into the caller's
		/// ref byte after raising.
		/// </summary>
		public byte buffer;

		public int count;
	}
}
