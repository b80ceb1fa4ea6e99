/*
 * Declares the handler delegate and args class for LineControl events. Stop bits, parity and word
 * length arrive as three ints and are stored unchanged in matching public fields.
 */
using System.Windows.Forms;

namespace AxspsnifferLib
{
	public delegate void _ISerialPortMonitorAxEvents_OnLineControlEventHandler(object sender, _ISerialPortMonitorAxEvents_OnLineControlEvent e);

	public class _ISerialPortMonitorAxEvents_OnLineControlEvent
	{
		public _ISerialPortMonitorAxEvents_OnLineControlEvent(int stopBits, int parity, int wordLength)
		{
			this.stopBits = stopBits;
			this.parity = parity;
			this.wordLength = wordLength;
		}

		public int stopBits;

		public int parity;

		public int wordLength;
	}
}
