/*
 * Relays callbacks that arrive through the _ISerialPortMonitorAxEvents interface to matching
 * delegate fields, so managed code can respond to them. Each interface method checks its own
 * delegate field and, when it is set, calls it with the arguments unchanged. When the field is
 * null the call returns without doing anything. The constructor is internal, so only code in the
 * same assembly can create an instance. That code then fills the public delegate fields and
 * m_dwCookie after construction.
 */
namespace spsnifferLib
{
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM callers
    /// reach this object only through the implemented events interface. FHidden marks the type as
    /// hidden in its type library.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISerialPortMonitorAxEvents_SinkHelper : _ISerialPortMonitorAxEvents
    {
        #region Instance Constructors
        /// <summary>
        /// Fields already default to null and 0, so these assignments restate those defaults. A new
        /// instance forwards nothing until at least one delegate field is assigned.
        /// </summary>
        internal _ISerialPortMonitorAxEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnDTRDelegate = null;
            this.m_OnRTSDelegate = null;
            this.m_OnDSRDelegate = null;
            this.m_OnCTSDelegate = null;
            this.m_OnDCDDelegate = null;
            this.m_OnOpenCloseDelegate = null;
            this.m_OnBaudRateDelegate = null;
            this.m_OnLineControlDelegate = null;
            this.m_OnHandflowDelegate = null;
            this.m_OnRingDelegate = null;
            this.m_OnReadDataDelegate = null;
            this.m_OnWriteDataDelegate = null;
            this.m_OnReadDelegate = null;
            this.m_OnWriteDelegate = null;
            this.m_OnIrpDelegate = null;
            this.m_OnTimeoutsDelegate = null;
        }

        #endregion
        #region _ISerialPortMonitorAxEvents Members
        /// <summary>
        /// Every handler method follows the same pattern: check one field, then invoke it. If the
        /// stored delegate combines several targets, all of them run in order. An exception thrown
        /// by a target propagates back to whoever called the method.
        /// </summary>
        public void OnDTR(bool bDtr)
        {
            if (this.m_OnDTRDelegate != null)
            {
                this.m_OnDTRDelegate(bDtr);
            }
        }

        public void OnRTS(bool bRts)
        {
            if (this.m_OnRTSDelegate != null)
            {
                this.m_OnRTSDelegate(bRts);
            }
        }

        public void OnDSR(bool bDsr)
        {
            if (this.m_OnDSRDelegate != null)
            {
                this.m_OnDSRDelegate(bDsr);
            }
        }

        public void OnCTS(bool bCts)
        {
            if (this.m_OnCTSDelegate != null)
            {
                this.m_OnCTSDelegate(bCts);
            }
        }

        public void OnDCD(bool bDcd)
        {
            if (this.m_OnDCDDelegate != null)
            {
                this.m_OnDCDDelegate(bDcd);
            }
        }

        /// <summary>
        /// The open flag and path go to the handler together in a single call. A null or empty
        /// szPath is passed through as is.
        /// </summary>
        public void OnOpenClose(bool bOpen, string szPath)
        {
            if (this.m_OnOpenCloseDelegate != null)
            {
                this.m_OnOpenCloseDelegate(bOpen, szPath);
            }
        }

        public void OnBaudRate(int lBaudrate)
        {
            if (this.m_OnBaudRateDelegate != null)
            {
                this.m_OnBaudRateDelegate(lBaudrate);
            }
        }

        public void OnLineControl(int stopBits, int parity, int wordLength)
        {
            if (this.m_OnLineControlDelegate != null)
            {
                this.m_OnLineControlDelegate(stopBits, parity, wordLength);
            }
        }

        public void OnHandflow(int controlHandShake, int flowReplace, int xOnLimit, int xOffLimit)
        {
            if (this.m_OnHandflowDelegate != null)
            {
                this.m_OnHandflowDelegate(controlHandShake, flowReplace, xOnLimit, xOffLimit);
            }
        }

        public void OnRing()
        {
            if (this.m_OnRingDelegate != null)
            {
                this.m_OnRingDelegate();
            }
        }

        /// <summary>
        /// Because buffer is a ref parameter, the handler receives the same reference the caller
        /// passed rather than a copy of the byte. Writes through it land in the caller's storage.
        /// count is forwarded without being checked against anything.
        /// </summary>
        public void OnReadData(ref byte buffer, int count)
        {
            if (this.m_OnReadDataDelegate != null)
            {
                this.m_OnReadDataDelegate(ref buffer, count);
            }
        }

        public void OnWriteData(ref byte buffer, int count)
        {
            if (this.m_OnWriteDataDelegate != null)
            {
                this.m_OnWriteDataDelegate(ref buffer, count);
            }
        }

        /// <summary>
        /// data is typed object and is handed over as is. Any cast or inspection of its contents is
        /// left to the handler.
        /// </summary>
        public void OnRead(object data)
        {
            if (this.m_OnReadDelegate != null)
            {
                this.m_OnReadDelegate(data);
            }
        }

        public void OnWrite(object data)
        {
            if (this.m_OnWriteDelegate != null)
            {
                this.m_OnWriteDelegate(data);
            }
        }

        /// <summary>
        /// lowTimestamp and highTimestamp are forwarded as two separate ints and are not combined
        /// here. bUpDown and status likewise pass through untouched.
        /// </summary>
        public void OnIrp(int majorFunction, int ioControlCode, bool bUpDown, int status, object data, int lowTimestamp, int highTimestamp)
        {
            if (this.m_OnIrpDelegate != null)
            {
                this.m_OnIrpDelegate(majorFunction, ioControlCode, bUpDown, status, data, lowTimestamp, highTimestamp);
            }
        }

        /// <summary>
        /// All five timeout values are forwarded in the same order they arrive. No range checks are
        /// applied.
        /// </summary>
        public void OnTimeouts(int readIntervalTimeout, int readTotalTimeoutMultiplier, int readTotalTimeoutConstant, int writeTotalTimeoutMultiplier, int writeTotalTimeoutConstant)
        {
            if (this.m_OnTimeoutsDelegate != null)
            {
                this.m_OnTimeoutsDelegate(readIntervalTimeout, readTotalTimeoutMultiplier, readTotalTimeoutConstant, writeTotalTimeoutMultiplier, writeTotalTimeoutConstant);
            }
        }

        #endregion
        /// <summary>
        /// Each delegate field is public. Assigning a new delegate replaces the previous handler
        /// for that callback, and assigning null turns that callback back into a no-op.
        /// </summary>
        public _ISerialPortMonitorAxEvents_OnDTREventHandler m_OnDTRDelegate;

        public _ISerialPortMonitorAxEvents_OnRTSEventHandler m_OnRTSDelegate;

        public _ISerialPortMonitorAxEvents_OnDSREventHandler m_OnDSRDelegate;

        public _ISerialPortMonitorAxEvents_OnCTSEventHandler m_OnCTSDelegate;

        public _ISerialPortMonitorAxEvents_OnDCDEventHandler m_OnDCDDelegate;

        public _ISerialPortMonitorAxEvents_OnOpenCloseEventHandler m_OnOpenCloseDelegate;

        public _ISerialPortMonitorAxEvents_OnBaudRateEventHandler m_OnBaudRateDelegate;

        public _ISerialPortMonitorAxEvents_OnLineControlEventHandler m_OnLineControlDelegate;

        public _ISerialPortMonitorAxEvents_OnHandflowEventHandler m_OnHandflowDelegate;

        public _ISerialPortMonitorAxEvents_OnRingEventHandler m_OnRingDelegate;

        public _ISerialPortMonitorAxEvents_OnReadDataEventHandler m_OnReadDataDelegate;

        public _ISerialPortMonitorAxEvents_OnWriteDataEventHandler m_OnWriteDataDelegate;

        public _ISerialPortMonitorAxEvents_OnReadEventHandler m_OnReadDelegate;

        public _ISerialPortMonitorAxEvents_OnWriteEventHandler m_OnWriteDelegate;

        public _ISerialPortMonitorAxEvents_OnIrpEventHandler m_OnIrpDelegate;

        public _ISerialPortMonitorAxEvents_OnTimeoutsEventHandler m_OnTimeoutsDelegate;

        /// <summary>
        /// m_dwCookie is set to 0 by the constructor. Nothing in this class reads or changes it
        /// afterwards.
        /// </summary>
        public int m_dwCookie;
    }
}
