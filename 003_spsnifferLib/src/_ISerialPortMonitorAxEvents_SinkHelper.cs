namespace spsnifferLib
{
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Exposes to COM only the implemented event interface, with no class interface of its own.
    /// Each event method forwards its arguments to the matching public delegate field.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class _ISerialPortMonitorAxEvents_SinkHelper : _ISerialPortMonitorAxEvents
    {
        #region Instance Constructors
        /// <summary>
        /// Internal, so only code in this assembly can create a sink. Every handler starts null, so
        /// each event is ignored until its delegate field is assigned.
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
        /// With no handler attached the event returns without effect. Every event method below
        /// follows the same rule.
        /// </summary>
        public void OnDTR(bool a)
        {
            if (this.m_OnDTRDelegate != null)
            {
                this.m_OnDTRDelegate(a);
            }
        }

        public void OnRTS(bool a)
        {
            if (this.m_OnRTSDelegate != null)
            {
                this.m_OnRTSDelegate(a);
            }
        }

        public void OnDSR(bool a)
        {
            if (this.m_OnDSRDelegate != null)
            {
                this.m_OnDSRDelegate(a);
            }
        }

        public void OnCTS(bool a)
        {
            if (this.m_OnCTSDelegate != null)
            {
                this.m_OnCTSDelegate(a);
            }
        }

        public void OnDCD(bool a)
        {
            if (this.m_OnDCDDelegate != null)
            {
                this.m_OnDCDDelegate(a);
            }
        }

        public void OnOpenClose(bool a, string b)
        {
            if (this.m_OnOpenCloseDelegate != null)
            {
                this.m_OnOpenCloseDelegate(a, b);
            }
        }

        public void OnBaudRate(int a)
        {
            if (this.m_OnBaudRateDelegate != null)
            {
                this.m_OnBaudRateDelegate(a);
            }
        }

        public void OnLineControl(int a, int b, int c)
        {
            if (this.m_OnLineControlDelegate != null)
            {
                this.m_OnLineControlDelegate(a, b, c);
            }
        }

        public void OnHandflow(int a, int b, int c, int d)
        {
            if (this.m_OnHandflowDelegate != null)
            {
                this.m_OnHandflowDelegate(a, b, c, d);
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
        /// The byte is forwarded by reference, so a handler that assigns to it changes this
        /// method's parameter rather than a copy.
        /// </summary>
        public void OnReadData(ref byte a, int b)
        {
            if (this.m_OnReadDataDelegate != null)
            {
                this.m_OnReadDataDelegate(ref a, b);
            }
        }

        /// <summary>
        /// Forwards by reference in the same way as OnReadData.
        /// </summary>
        public void OnWriteData(ref byte a, int b)
        {
            if (this.m_OnWriteDataDelegate != null)
            {
                this.m_OnWriteDataDelegate(ref a, b);
            }
        }

        public void OnRead(object a)
        {
            if (this.m_OnReadDelegate != null)
            {
                this.m_OnReadDelegate(a);
            }
        }

        public void OnWrite(object a)
        {
            if (this.m_OnWriteDelegate != null)
            {
                this.m_OnWriteDelegate(a);
            }
        }

        /// <summary>
        /// All seven arguments are passed on in the order received. The object argument is not
        /// inspected here.
        /// </summary>
        public void OnIrp(int a, int b, bool c, int d, object e, int f, int g)
        {
            if (this.m_OnIrpDelegate != null)
            {
                this.m_OnIrpDelegate(a, b, c, d, e, f, g);
            }
        }

        public void OnTimeouts(int a, int b, int c, int d, int e)
        {
            if (this.m_OnTimeoutsDelegate != null)
            {
                this.m_OnTimeoutsDelegate(a, b, c, d, e);
            }
        }

        #endregion
        /// <summary>
        /// Assigning a field replaces its handler. Combining delegates with += lets several
        /// handlers receive the same event.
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

        public int m_dwCookie;
    }
}
