/*
 * Declares the handler delegate and args class for WriteData events.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnWriteDataEventHandler(object sender, _ISerialPortMonitorAxEvents_OnWriteDataEvent e);

	public class _ISerialPortMonitorAxEvents_OnWriteDataEvent
	{
		public _ISerialPortMonitorAxEvents_OnWriteDataEvent(byte buffer, int count)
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
