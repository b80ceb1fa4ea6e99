/*
 * Bridges COM connection-point events from a source object to .NET delegates. The constructor
 * keeps the source as a connection-point container. The first subscription looks up the connection
 * point for the _ISerialPortMonitorAxEvents interface and starts a list of sink helpers. Each add_
 * method wraps one delegate in a new sink helper, advises it and keeps the returned cookie; each
 * remove_ method finds the first helper holding an equal delegate for that event, unadvises it and
 * drops it. When the last helper goes, or on Dispose, the connection point is released and both it
 * and the list are cleared, so a later add starts over; every one of these steps runs under a lock
 * on the instance.
 */
namespace spsnifferLib
{
    internal sealed partial class _ISerialPortMonitorAxEvents_EventProvider : _ISerialPortMonitorAxEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Runs only while m_ConnectionPoint is null, from whichever add_ method comes first after
        /// construction or after the connection point was released. It asks the container for the
        /// connection point of the _ISerialPortMonitorAxEvents interface, identified by that type's
        /// GUID, and starts an empty helper list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pOut = null;
            // FindConnectionPoint takes the interface ID by ref, and a property value cannot be
            // passed by ref, so the GUID is copied into a local first.
            System.Guid iID = typeof(_ISerialPortMonitorAxEvents).GUID;
            this.m_ConnectionPointContainer.FindConnectionPoint(ref iID, out pOut);
            // The connection point is stored only after the lookup returns, so if
            // FindConnectionPoint throws, m_ConnectionPoint stays null and the next add runs Init
            // again.
            this.m_ConnectionPoint = pOut;
            // A fresh list replaces any earlier one without losing helpers, because Init only runs
            // while the connection point is null, and every path that clears the connection point
            // clears the list with it. The two fields are therefore set or cleared together.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Subscribes one DTR handler by giving it its own sink helper and its own COM advise
        /// connection. Adding the same delegate twice makes two helpers with two cookies, and each
        /// remove_OnDTR call takes away only one of them. Every add_ method below follows these
        /// same steps and differs only in which delegate field of the helper it fills.
        /// </summary>
        public void add_OnDTR(_ISerialPortMonitorAxEvents_OnDTREventHandler value)
        {
            // Locking on the instance serializes every add, remove and Release, so the lazy Init,
            // the list and the connection point are never changed by two threads at once.
            lock (this)
            {
                // Null means either no subscription has been made yet or the last one was removed
                // or disposed. In both cases the connection point and list must be rebuilt before
                // Advise can be called.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Only m_OnDTRDelegate is filled on this helper, so remove_OnDTR can find it and
                // the remove methods of other events pass over it.
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise registers the helper as an event sink on the COM source and hands back a
                // cookie. If Advise throws, the helper never reaches the list, so there is nothing
                // to undo.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is the only handle Unadvise accepts later, in remove_OnDTR or
                // Release, so it is kept on the helper itself.
                helper.m_dwCookie = pdwCookie;
                helper.m_OnDTRDelegate = value;
                // The one list holds helpers of every event type in subscription order, and the
                // remove methods scan it from the front.
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Undoes one earlier add_OnDTR for a delegate equal to value. It scans the shared list
        /// from index 0, removes the first helper whose DTR delegate matches, unadvises its cookie
        /// and stops. If nothing was ever added, no helper matches, or value is null, the call
        /// changes nothing.
        /// </summary>
        public void remove_OnDTR(_ISerialPortMonitorAxEvents_OnDTREventHandler value)
        {
            lock (this)
            {
                // The list is null before the first add and after the last removal or Dispose, so
                // a remove in those states returns quietly.
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read once before the loop. It stays usable because the loop returns
                    // right after its only RemoveAt, so the shrunken list never drives another
                    // pass.
                    int count = this.m_aEventSinkHelpers.Count;
                    // The do-while always runs its body once, so this guard is what keeps it from
                    // indexing an empty list.
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Helpers for other events have a null m_OnDTRDelegate and fail the
                            // null check, which also keeps Equals from being called on null.
                            // Delegate equality compares target and method, so a handler rebuilt
                            // from the same instance method still matches.
                            if ((helper.m_OnDTRDelegate != null) && helper.m_OnDTRDelegate.Equals(value))
                            {
                                // Example: with the list [DTR a, RTS b, DTR a], remove_OnDTR(a)
                                // stops at index 0, and [RTS b, DTR a] is left.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise, given the cookie saved by add_OnDTR, tells the COM
                                // source to stop calling this helper.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count was taken before RemoveAt, so count <= 1 means the helper
                                // just removed was the last one of any event type. Example: a
                                // count of 1 leaves an empty list and everything is released; a
                                // count of 3 leaves two helpers, and the connection point stays.
                                if (count <= 1)
                                {
                                    // ReleaseComObject drops the runtime wrapper's reference to
                                    // the connection point. The fields are then cleared together,
                                    // so the next add calls Init and looks the connection point up
                                    // again.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Returning after the first match removes at most one subscription
                                // per call.
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_OnDTR, with the handler stored in m_OnRTSDelegate and its own advise
        /// cookie.
        /// </summary>
        public void add_OnRTS(_ISerialPortMonitorAxEvents_OnRTSEventHandler value)
        {
            lock (this)
            {
                // It makes no difference which event's add runs Init first, since the single
                // connection point serves the helpers of all events.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise is called while the lock is still held, so a concurrent remove cannot
                // release the connection point between Init and this call.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnRTSDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first helper whose RTS delegate equals value. Helpers for DTR or other
        /// events stay, even when they wrap the same method, because only m_OnRTSDelegate is
        /// compared.
        /// </summary>
        public void remove_OnRTS(_ISerialPortMonitorAxEvents_OnRTSEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnRTSDelegate != null) && helper.m_OnRTSDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with one DTR helper and one RTS helper (count 2),
                                // removing the RTS one leaves the DTR one advised and the
                                // connection point alive.
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a DSR handler through a new sink helper, following add_OnDTR.
        /// </summary>
        public void add_OnDSR(_ISerialPortMonitorAxEvents_OnDSREventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                // Each cookie identifies only the connection made by one Advise call, which is why
                // every helper keeps its own.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnDSRDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnDSRDelegate.
        /// </summary>
        public void remove_OnDSR(_ISerialPortMonitorAxEvents_OnDSREventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // A null value never matches, since Equals on a non-null delegate
                            // returns false for null.
                            if ((helper.m_OnDSRDelegate != null) && helper.m_OnDSRDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a CTS handler with its own helper and cookie, as add_OnDTR does.
        /// </summary>
        public void add_OnCTS(_ISerialPortMonitorAxEvents_OnCTSEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The helper is fully filled in before it joins the list, so a later remove or
                // Release never finds it without its cookie.
                helper.m_OnCTSDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnCTSDelegate.
        /// </summary>
        public void remove_OnCTS(_ISerialPortMonitorAxEvents_OnCTSEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnCTSDelegate != null) && helper.m_OnCTSDelegate.Equals(value))
                            {
                                // The helper leaves the list and is unadvised within the same
                                // locked step, so Release never finds a helper whose cookie was
                                // already unadvised and unadvises it twice.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a DCD handler the same way as add_OnDTR.
        /// </summary>
        public void add_OnDCD(_ISerialPortMonitorAxEvents_OnDCDEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // Only m_OnDCDDelegate is written here; this method leaves the helper's other
                // delegate fields alone.
                helper.m_OnDCDDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnDCDDelegate.
        /// </summary>
        public void remove_OnDCD(_ISerialPortMonitorAxEvents_OnDCDEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnDCDDelegate != null) && helper.m_OnDCDDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Once this branch runs, a remove for any event stops at the
                                // null-list check until some add runs Init again.
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes an open/close handler through its own sink helper and advise cookie.
        /// </summary>
        public void add_OnOpenClose(_ISerialPortMonitorAxEvents_OnOpenCloseEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    // After a full release, a new open/close subscription rebuilds the connection
                    // point, just as a first subscription would.
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnOpenCloseDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnOpenCloseDelegate.
        /// </summary>
        public void remove_OnOpenClose(_ISerialPortMonitorAxEvents_OnOpenCloseEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // The scan order is subscription order, so the oldest matching
                            // open/close subscription is the one removed.
                            if ((helper.m_OnOpenCloseDelegate != null) && helper.m_OnOpenCloseDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a baud-rate handler with its own helper, as add_OnDTR does.
        /// </summary>
        public void add_OnBaudRate(_ISerialPortMonitorAxEvents_OnBaudRateEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                // With n subscriptions of any events, n separate Advise calls are live on the same
                // connection point, one per helper.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnBaudRateDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnBaudRateDelegate.
        /// </summary>
        public void remove_OnBaudRate(_ISerialPortMonitorAxEvents_OnBaudRateEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            // Example: calling add_OnBaudRate(h) twice gives two helpers with two
                            // cookies. The first remove_OnBaudRate(h) unadvises only the earlier
                            // one, so the second helper stays advised until another remove.
                            if ((helper.m_OnBaudRateDelegate != null) && helper.m_OnBaudRateDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a line-control handler, following add_OnDTR.
        /// </summary>
        public void add_OnLineControl(_ISerialPortMonitorAxEvents_OnLineControlEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnLineControlDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnLineControlDelegate.
        /// </summary>
        public void remove_OnLineControl(_ISerialPortMonitorAxEvents_OnLineControlEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnLineControlDelegate != null) && helper.m_OnLineControlDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The release applies only when the list is left empty, whatever
                                // event the removed helper belonged to.
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a handflow handler through a new sink helper and advise cookie.
        /// </summary>
        public void add_OnHandflow(_ISerialPortMonitorAxEvents_OnHandflowEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnHandflowDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnHandflowDelegate.
        /// </summary>
        public void remove_OnHandflow(_ISerialPortMonitorAxEvents_OnHandflowEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnHandflowDelegate != null) && helper.m_OnHandflowDelegate.Equals(value))
                            {
                                // The index stays valid for RemoveAt because nothing has changed
                                // the list since count was read, and the whole scan runs under the
                                // lock.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a ring handler the same way as add_OnDTR.
        /// </summary>
        public void add_OnRing(_ISerialPortMonitorAxEvents_OnRingEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnRingDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnRingDelegate.
        /// </summary>
        public void remove_OnRing(_ISerialPortMonitorAxEvents_OnRingEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnRingDelegate != null) && helper.m_OnRingDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a read-data handler with its own helper and cookie.
        /// </summary>
        public void add_OnReadData(_ISerialPortMonitorAxEvents_OnReadDataEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnReadDataDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnReadDataDelegate.
        /// </summary>
        public void remove_OnReadData(_ISerialPortMonitorAxEvents_OnReadDataEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnReadDataDelegate != null) && helper.m_OnReadDataDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a write-data handler, following add_OnDTR.
        /// </summary>
        public void add_OnWriteData(_ISerialPortMonitorAxEvents_OnWriteDataEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnWriteDataDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnWriteDataDelegate.
        /// </summary>
        public void remove_OnWriteData(_ISerialPortMonitorAxEvents_OnWriteDataEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnWriteDataDelegate != null) && helper.m_OnWriteDataDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes an OnRead handler. It fills m_OnReadDelegate, a separate field from the one
        /// add_OnReadData fills, so the two subscriptions are tracked apart.
        /// </summary>
        public void add_OnRead(_ISerialPortMonitorAxEvents_OnReadEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnReadDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnReadDelegate. A delegate added through
        /// add_OnReadData is not found here.
        /// </summary>
        public void remove_OnRead(_ISerialPortMonitorAxEvents_OnReadEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnReadDelegate != null) && helper.m_OnReadDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes an OnWrite handler in m_OnWriteDelegate, kept apart from the
        /// m_OnWriteDataDelegate that add_OnWriteData fills.
        /// </summary>
        public void add_OnWrite(_ISerialPortMonitorAxEvents_OnWriteEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnWriteDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnWriteDelegate.
        /// </summary>
        public void remove_OnWrite(_ISerialPortMonitorAxEvents_OnWriteEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnWriteDelegate != null) && helper.m_OnWriteDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes an OnIrp handler through its own sink helper, following add_OnDTR.
        /// </summary>
        public void add_OnIrp(_ISerialPortMonitorAxEvents_OnIrpEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnIrpDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnIrpDelegate.
        /// </summary>
        public void remove_OnIrp(_ISerialPortMonitorAxEvents_OnIrpEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnIrpDelegate != null) && helper.m_OnIrpDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a timeouts handler with its own helper and cookie, as add_OnDTR does.
        /// </summary>
        public void add_OnTimeouts(_ISerialPortMonitorAxEvents_OnTimeoutsEventHandler value)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _ISerialPortMonitorAxEvents_SinkHelper helper = new _ISerialPortMonitorAxEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnTimeoutsDelegate = value;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Mirrors remove_OnDTR, comparing m_OnTimeoutsDelegate.
        /// </summary>
        public void remove_OnTimeouts(_ISerialPortMonitorAxEvents_OnTimeoutsEventHandler value)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    if (0 < count)
                    {
                        int index = 0;
                        do
                        {
                            _ISerialPortMonitorAxEvents_SinkHelper helper = (_ISerialPortMonitorAxEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                            if ((helper.m_OnTimeoutsDelegate != null) && helper.m_OnTimeoutsDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if (count <= 1)
                                {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    // Clearing the list together with the connection point keeps
                                    // the rule that both are null or both are set, which Init and
                                    // Release rely on.
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
        }

        /// <summary>
        /// Keeps the event source as a connection-point container; no connection point is looked up
        /// until the first add. For a COM object that does not expose IConnectionPointContainer,
        /// the cast throws InvalidCastException.
        /// </summary>
        public _ISerialPortMonitorAxEvents_EventProvider(object container)
        {
            // The container is never cleared, not even by Release, so an add after Dispose runs
            // Init again against the same container.
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) container;
        }

        public void Dispose()
        {
            // Release does all the COM cleanup. A second Dispose finds the connection point null
            // and does nothing.
            this.Release();
            // Cleanup has already run, so the runtime is told not to queue this object for
            // finalization.
            System.GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Undoes every subscription still advised and releases the connection point, as the last
        /// remove does. C# cannot call Finalize, so Dispose calls this.
        /// </summary>
        private void Release()
        {
            // Takes the same lock as the add and remove methods, so disposing cannot interleave
            // with a subscription change.
            lock (this)
            {
                // Null means nothing is left to undo: no add has run, or the last remove already
                // released everything.
                if (this.m_ConnectionPoint != null)
                {
                    // Helpers of every event type are unadvised in list order. The loop does not
                    // change the list, so enumerating it is allowed.
                    foreach (_ISerialPortMonitorAxEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    // Unadvise for every helper happens before the connection point's wrapper
                    // reference is released.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    this.m_ConnectionPoint = null;
                    // After this, removes return at their null-list check, and an add rebuilds
                    // state through Init.
                    this.m_aEventSinkHelpers = null;
                }
            }
        }


        // Fields
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Sink helpers for all events, one per active subscription, in the order they were added;
        /// null whenever m_ConnectionPoint is null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point for _ISerialPortMonitorAxEvents, shared by every helper. Init sets it
        /// on demand, and it is cleared together with the list.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
    }
}
