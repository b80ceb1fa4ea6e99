/*
 * Receives the control's notifications through the _ISerialPortMonitorAxEvents methods and
 * re-raises each one on the AxSerialPortMonitorAx wrapper it was built with. Every method follows
 * the same path: it copies its arguments into a newly created event-args object, then calls the
 * matching RaiseOnOn method on the stored parent, passing the parent itself as sender. The parent
 * reference is the only state, and it is set once in the constructor. The two data methods that
 * take their byte by ref also copy the args object's buffer back after raising, so a handler's
 * change reaches the caller.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using spsnifferLib;

namespace AxspsnifferLib
{
    /// <summary>
    /// EventMulticaster class forwarding the control's events to the parent wrapper
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxSerialPortMonitorAxEventMulticaster : _ISerialPortMonitorAxEvents
	{
        /// <summary>
        /// Reference to the parent
        /// </summary>
        private AxSerialPortMonitorAx parent;

		/// <summary>
		/// Initializes a new instance of the class
		/// </summary>
		public AxSerialPortMonitorAxEventMulticaster(AxSerialPortMonitorAx parent)
		{
			// Stored without a null check, and every forwarding method dereferences it, so a null
			// parent makes any event call throw NullReferenceException.
			this.parent = parent;
		}

		/// <summary>
		/// OnDTR event
		/// </summary>
		public virtual void OnDTR(bool bDtr)
		{
			_ISerialPortMonitorAxEvents_OnDTREvent e = 
				new _ISerialPortMonitorAxEvents_OnDTREvent(bDtr);
			// The parent is passed as sender, so subscribers see the wrapper rather than this
			// forwarder as the event source.
			parent.RaiseOnOnDTR(parent,e);
		}

		/// <summary>
		/// OnRTS event
		/// </summary>
		public virtual void OnRTS(bool bRts)
		{
			_ISerialPortMonitorAxEvents_OnRTSEvent e = 
				new _ISerialPortMonitorAxEvents_OnRTSEvent(bRts);
			parent.RaiseOnOnRTS(parent,e);
		}

		/// <summary>
		/// OnDSR event
		/// </summary>
		public virtual void OnDSR(bool bDsr)
		{
			_ISerialPortMonitorAxEvents_OnDSREvent e = 
				new _ISerialPortMonitorAxEvents_OnDSREvent(bDsr);
			parent.RaiseOnOnDSR(parent,e);
		}

		/// <summary>
		/// OnCTS event
		/// </summary>
		public virtual void OnCTS(bool bCts)
		{
			_ISerialPortMonitorAxEvents_OnCTSEvent e = 
				new _ISerialPortMonitorAxEvents_OnCTSEvent(bCts);
			parent.RaiseOnOnCTS(parent,e);
		}

		/// <summary>
		/// OnDCD event
		/// </summary>
		public virtual void OnDCD(bool bDcd)
		{
			_ISerialPortMonitorAxEvents_OnDCDEvent e = 
				new _ISerialPortMonitorAxEvents_OnDCDEvent(bDcd);
			parent.RaiseOnOnDCD(parent,e);
		}

		/// <summary>
		/// OnOpenClose event
		/// </summary>
		public virtual void OnOpenClose(bool bOpen, string szPath)
		{
			_ISerialPortMonitorAxEvents_OnOpenCloseEvent e = 
				new _ISerialPortMonitorAxEvents_OnOpenCloseEvent(bOpen, szPath);
			parent.RaiseOnOnOpenClose(parent,e);
		}

		/// <summary>
		/// OnBaudRate event
		/// </summary>
		public virtual void OnBaudRate(int lBaudrate)
		{
			_ISerialPortMonitorAxEvents_OnBaudRateEvent e = 
				new _ISerialPortMonitorAxEvents_OnBaudRateEvent(lBaudrate);
			parent.RaiseOnOnBaudRate(parent,e);
		}

		/// <summary>
		/// OnLineControl event
		/// </summary>
		public virtual void OnLineControl(int stopBits, int parity, int wordLength)
		{
			_ISerialPortMonitorAxEvents_OnLineControlEvent e = 
				new _ISerialPortMonitorAxEvents_OnLineControlEvent(stopBits, parity, wordLength);
			parent.RaiseOnOnLineControl(parent,e);
		}
		
		/// <summary>
		/// OnHandflow event
		/// </summary>
		public virtual void OnHandflow(int controlHandShake, int flowReplace, int xOnLimit, int xOffLimit)
		{
			_ISerialPortMonitorAxEvents_OnHandflowEvent e = 
				new _ISerialPortMonitorAxEvents_OnHandflowEvent(controlHandShake, flowReplace, xOnLimit, xOffLimit);
			parent.RaiseOnOnHandflow(parent,e);
		}
		
		/// <summary>
		/// OnRing event
		/// </summary>
		public virtual void OnRing()
		{
			// OnRing carries no values, so a plain EventArgs is used instead of a dedicated args
			// class.
			System.EventArgs e = 
				new System.EventArgs();
			parent.RaiseOnOnRing(parent,e);
		}

		/// <summary>
		/// OnReadData event
		/// </summary>
		public virtual void OnReadData(ref byte buffer, int count)
		{
			_ISerialPortMonitorAxEvents_OnReadDataEvent e = 
				new _ISerialPortMonitorAxEvents_OnReadDataEvent(buffer, count);
			parent.RaiseOnOnReadData(parent,e);
			// Whatever a handler assigned to e.buffer replaces the caller's byte through the ref
			// parameter. For example, if the caller passes 0x41 and a handler sets e.buffer =
			// 0x42, the caller's variable ends up holding 0x42. If handlers leave it alone, the
			// original value is written back unchanged.
			buffer = e.buffer;
		}

		/// <summary>
		/// OnWriteData event
		/// </summary>
		public virtual void OnWriteData(ref byte buffer, int count)
		{
			_ISerialPortMonitorAxEvents_OnWriteDataEvent e = 
				new _ISerialPortMonitorAxEvents_OnWriteDataEvent(buffer, count);
			parent.RaiseOnOnWriteData(parent,e);
			// This is the same write-back as OnReadData: the caller's byte ends up holding
			// e.buffer as the handlers left it. Count is not copied back, so a handler's change to
			// e.count does not reach the caller.
			buffer = e.buffer;
		}

		/// <summary>
		/// OnRead event
		/// </summary>
		public virtual void OnRead(object data)
		{
			_ISerialPortMonitorAxEvents_OnReadEvent e = 
				new _ISerialPortMonitorAxEvents_OnReadEvent(data);
			parent.RaiseOnOnRead(parent,e);
		}

		/// <summary>
		/// OnWrite event
		/// </summary>
		public virtual void OnWrite(object data)
		{
			_ISerialPortMonitorAxEvents_OnWriteEvent e = 
				new _ISerialPortMonitorAxEvents_OnWriteEvent(data);
			parent.RaiseOnOnWrite(parent,e);
		}	

		/// <summary>
		/// OnIrp event
		/// </summary>
		public virtual void OnIrp(int majorFunction, int ioControlCode, bool bUpDown, int status, object data, int lowTimestamp, int highTimestamp)
		{
			_ISerialPortMonitorAxEvents_OnIrpEvent e = 
				new _ISerialPortMonitorAxEvents_OnIrpEvent(majorFunction, ioControlCode, bUpDown, status, data, lowTimestamp, highTimestamp);
			// All seven values, including the object payload, go to the args object as they are.
			// The forwarder does no conversion and does not combine the two timestamp parts.
			parent.RaiseOnOnIrp(parent,e);
		}	

		/// <summary>
		/// OnTimeouts event
		/// </summary>
		public virtual void OnTimeouts(int readIntervalTimeout, int readTotalTimeoutMultiplier, int readTotalTimeoutConstant, int writeTotalTimeoutMultiplier, int writeTotalTimeoutConstant)
		{
			_ISerialPortMonitorAxEvents_OnTimeoutsEvent e = 
				new _ISerialPortMonitorAxEvents_OnTimeoutsEvent(readIntervalTimeout, readTotalTimeoutMultiplier, readTotalTimeoutConstant, writeTotalTimeoutMultiplier, writeTotalTimeoutConstant);
			parent.RaiseOnOnTimeouts(parent,e);
		}	
	}
}
