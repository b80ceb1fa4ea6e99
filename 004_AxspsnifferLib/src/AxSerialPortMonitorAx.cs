/*
 * Hosts the serial port monitor control in Windows Forms and exposes its members and events as
 * ordinary .NET ones. AttachInterfaces stores the control's interface in ocx. Each property and
 * method checks ocx and then forwards the call unchanged, so nothing works until that attach has
 * succeeded. CreateSink needs ocx as well: it advises a multicaster on the control's connection
 * point, and the multicaster reaches the public events through the internal RaiseOnOn methods.
 * DetachSink undoes that advice with the stored cookie, and CreateHandle repeats the attach and
 * sink steps itself when base handle creation is not supported.
 */
namespace AxspsnifferLib
{
    using spsnifferLib;
    using System;
    using System.ComponentModel;
    using System.IO;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;
    using Microsoft.VisualBasic;

    /// <summary>
    /// The AxHost wrapper of the serial port monitor control. Its events come from the control
    /// through AxSerialPortMonitorAxEventMulticaster, which CreateSink advises on the control.
    /// </summary>
    [DesignTimeVisible(true), AxHost.Clsid("{9a88eac6-6683-44bf-b276-e453f59572c2}")]
    public class AxSerialPortMonitorAx : AxHost
    {
        private ISerialPortMonitorAx ocx;

        /// <summary>
        /// Holds the sink object passed to Advise; each CreateSink call replaces it with a new one
        /// bound to this wrapper.
        /// </summary>
        private AxSerialPortMonitorAxEventMulticaster eventMulticaster;

        /// <summary>
        /// The connection point the multicaster is advised on, and the cookie that undoes it.
        /// </summary>
        private IConnectionPoint connectionPoint;

        private int cookie;

        /// <summary>
        /// The GUID passed here must match the AxHost.Clsid attribute above.
        /// </summary>
        public AxSerialPortMonitorAx() : base("9a88eac6-6683-44bf-b276-e453f59572c2")
        {
        }
        /// <summary>
        /// Each event is raised only through its matching internal RaiseOnOn method below, called
        /// from the multicaster; when no handler is attached, the notification is dropped.
        /// </summary>
        public event _ISerialPortMonitorAxEvents_OnDTREventHandler OnDTR;
        public event _ISerialPortMonitorAxEvents_OnRTSEventHandler OnRTS;
        public event _ISerialPortMonitorAxEvents_OnDSREventHandler OnDSR;
        public event _ISerialPortMonitorAxEvents_OnCTSEventHandler OnCTS;
        public event _ISerialPortMonitorAxEvents_OnDCDEventHandler OnDCD;
        public event _ISerialPortMonitorAxEvents_OnOpenCloseEventHandler OnOpenClose;
        public event _ISerialPortMonitorAxEvents_OnBaudRateEventHandler OnBaudRate;
        public event _ISerialPortMonitorAxEvents_OnLineControlEventHandler OnLineControl;
        public event _ISerialPortMonitorAxEvents_OnHandflowEventHandler OnHandflow;
        /// <summary>
        /// Ring carries no data, so it uses the plain EventHandler and EventArgs rather than a
        /// generated event type.
        /// </summary>
        public event System.EventHandler OnRing;
        public event _ISerialPortMonitorAxEvents_OnReadDataEventHandler OnReadData;
        public event _ISerialPortMonitorAxEvents_OnWriteDataEventHandler OnWriteData;
        public event _ISerialPortMonitorAxEvents_OnReadEventHandler OnRead;
        public event _ISerialPortMonitorAxEvents_OnWriteEventHandler OnWrite;
        public event _ISerialPortMonitorAxEvents_OnIrpEventHandler OnIrp;
        public event _ISerialPortMonitorAxEvents_OnTimeoutsEventHandler OnTimeouts;
        /// <summary>
        /// Kept out of designer serialization because the value exists only on a live control, and
        /// reading it without one throws, so the designer must not try to write it into form code.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int CountPorts
        {
            get
            {
                // The exception names the member and whether it was a property get or a method
                // call, so the caller can tell which access found no control.
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("CountPorts", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CountPorts;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IsSniffed
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException("IsSniffed", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsSniffed;
            }
        }

        /// <summary>
        /// The index is passed on unchecked; whether it is in range is left to the control.
        /// </summary>
        public virtual string GetPortName(int index)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetPortName", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPortName(index);
        }

        /// <summary>
        /// The control's boolean is returned as it is, so a refused start reaches the caller as
        /// false rather than as an exception.
        /// </summary>
        public virtual bool Start(string portName)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Start", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Start(portName);
        }

        public virtual bool Stop()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Stop", ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Stop();
        }
        /// <summary>
        /// Every raiser checks for a handler before invoking, so an event with no subscriber is
        /// ignored rather than throwing NullReferenceException. The sender and arguments are passed
        /// through unchanged.
        /// </summary>
        internal void RaiseOnOnDTR(object sender, _ISerialPortMonitorAxEvents_OnDTREvent e)
        {
            if (this.OnDTR != null)
            {
                this.OnDTR(sender, e);
            }
        }
        internal void RaiseOnOnRTS(object sender, _ISerialPortMonitorAxEvents_OnRTSEvent e)
        {
            if (this.OnRTS != null)
            {
                this.OnRTS(sender, e);
            }
        }
        internal void RaiseOnOnDSR(object sender, _ISerialPortMonitorAxEvents_OnDSREvent e)
        {
            if (this.OnDSR != null)
            {
                this.OnDSR(sender, e);
            }
        }
        internal void RaiseOnOnCTS(object sender, _ISerialPortMonitorAxEvents_OnCTSEvent e)
        {
            if (this.OnCTS != null)
            {
                this.OnCTS(sender, e);
            }
        }
        internal void RaiseOnOnDCD(object sender, _ISerialPortMonitorAxEvents_OnDCDEvent e)
        {
            if (this.OnDCD != null)
            {
                this.OnDCD(sender, e);
            }
        }
        internal void RaiseOnOnOpenClose(object sender, _ISerialPortMonitorAxEvents_OnOpenCloseEvent e)
        {
            if (this.OnOpenClose != null)
            {
                this.OnOpenClose(sender, e);
            }
        }
        internal void RaiseOnOnBaudRate(object sender, _ISerialPortMonitorAxEvents_OnBaudRateEvent e)
        {
            if (this.OnBaudRate != null)
            {
                this.OnBaudRate(sender, e);
            }
        }
        internal void RaiseOnOnLineControl(object sender, _ISerialPortMonitorAxEvents_OnLineControlEvent e)
        {
            if (this.OnLineControl != null)
            {
                this.OnLineControl(sender, e);
            }
        }
        internal void RaiseOnOnHandflow(object sender, _ISerialPortMonitorAxEvents_OnHandflowEvent e)
        {
            if (this.OnHandflow != null)
            {
                this.OnHandflow(sender, e);
            }
        }
        internal void RaiseOnOnRing(object sender, System.EventArgs e)
        {
            if (this.OnRing != null)
            {
                this.OnRing(sender, e);
            }
        }
        internal void RaiseOnOnReadData(object sender, _ISerialPortMonitorAxEvents_OnReadDataEvent e)
        {
            if (this.OnReadData != null)
            {
                this.OnReadData(sender, e);
            }
        }
        internal void RaiseOnOnWriteData(object sender, _ISerialPortMonitorAxEvents_OnWriteDataEvent e)
        {
            if (this.OnWriteData != null)
            {
                this.OnWriteData(sender, e);
            }
        }
        internal void RaiseOnOnRead(object sender, _ISerialPortMonitorAxEvents_OnReadEvent e)
        {
            if (this.OnRead != null)
            {
                this.OnRead(sender, e);
            }
        }
        internal void RaiseOnOnWrite(object sender, _ISerialPortMonitorAxEvents_OnWriteEvent e)
        {
            if (this.OnWrite != null)
            {
                this.OnWrite(sender, e);
            }
        }
        internal void RaiseOnOnIrp(object sender, _ISerialPortMonitorAxEvents_OnIrpEvent e)
        {
            if (this.OnIrp != null)
            {
                this.OnIrp(sender, e);
            }
        }
        internal void RaiseOnOnTimeouts(object sender, _ISerialPortMonitorAxEvents_OnTimeoutsEvent e)
        {
            if (this.OnTimeouts != null)
            {
                this.OnTimeouts(sender, e);
            }
        }
        /// <summary>
        /// Advises the multicaster on the control's connection point for
        /// _ISerialPortMonitorAxEvents, so that each event the control fires raises this wrapper's
        /// event. A failure leaves the control without events.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                // A fresh multicaster is bound to this wrapper, so the control's callbacks land in
                // the RaiseOnOn methods of this instance.
                this.eventMulticaster = new AxSerialPortMonitorAxEventMulticaster(this);
                Guid iid = typeof(_ISerialPortMonitorAxEvents).GUID;
                ((IConnectionPointContainer) this.ocx).FindConnectionPoint(ref iid, out this.connectionPoint);
                // The cookie written here is the one DetachSink later hands to Unadvise.
                this.connectionPoint.Advise(this.eventMulticaster, out this.cookie);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Undoes the Advise from CreateSink. If CreateSink failed, connectionPoint may be null and
        /// the resulting exception is swallowed, so detaching does not throw.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.connectionPoint.Unadvise(this.cookie);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Where the host has no ActiveX support (Mono), base.CreateHandle throws
        /// NotSupportedException and never attaches the control nor creates the sink. The control
        /// is invisible at run time, so the wrapper goes on without a window and does both here,
        /// once, giving the control the OcxState a live control has.
        /// </summary>
        protected override void CreateHandle()
        {
            try
            {
                base.CreateHandle();
            }
            catch (NotSupportedException)
            {
                // Checking ocx first keeps a repeated CreateHandle from attaching again and
                // advising a second multicaster on the same control.
                if (this.ocx == null)
                {
                    // AttachInterfaces swallows its own failures, so success is judged by ocx
                    // afterwards, and a sink is made only when there is a control to advise on.
                    this.AttachInterfaces();
                    if (this.ocx != null)
                    {
                        this.CreateSink();
                        this.OcxState = new AxHost.State(new MemoryStream(), 1, false, null);
                    }
                }
            }
        }

        /// <summary>
        /// The only place that assigns the interface every member forwards to. Without COM
        /// GetOcx stays null, and the control is made from its ProgId. On any failure ocx stays
        /// null, and every member then throws InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // GetOcx gives the COM object base created, if any. Otherwise the ProgId goes to
                // Interaction.CreateObject. If the object lacks ISerialPortMonitorAx, the cast
                // throws InvalidCastException, which the catch swallows.
                this.ocx = (ISerialPortMonitorAx) (base.GetOcx() ?? Interaction.CreateObject("spsnifferLib.SerialPortMonitorAx"));
            }
            catch (Exception)
            {
            }
        }
    }
}
