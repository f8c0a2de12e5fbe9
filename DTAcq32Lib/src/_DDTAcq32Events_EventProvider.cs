/*
 * Bridges a COM event source to .NET delegates by advising a separate sink object on the source's
 * event connection point for every subscribed handler. The constructor only keeps the connection
 * point container. The first add_ call of any event kind looks up the connection point through
 * Init and creates the sink list. Each add_ advises a fresh sink, stores its cookie and sets one
 * delegate field on it. Each remove_ unadvises and drops the first sink whose field for that event
 * equals the handler, and removing the last sink releases the connection point and nulls both
 * fields, so a later add_ starts over.
 */
namespace DTAcq32Lib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Threading;

    internal sealed partial class _DDTAcq32Events_EventProvider : _DDTAcq32Events_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and read only by Init. Because it is kept for the object's
        /// whole life, the connection point can be looked up again after the last sink has released
        /// the previous one.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink per live subscription, for all event kinds together, in the order they
        /// were added. It is null before the first add_ and again after the last sink is removed;
        /// a remove_ call then finds nothing and does nothing.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means the provider is not set up. Every add_ tests it to decide whether to run
        /// Init, and the last removal sets it back to null after releasing the object.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the event connection point and creates an empty sink list. Callers run it under
        /// the instance lock and only while m_ConnectionPoint is null, so two threads cannot both
        /// set it up.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint ppCP = null;
            // The sixteen bytes are the interface ID passed to FindConnectionPoint, laid out in
            // the order the Guid(byte[]) constructor expects. Changing any byte selects a
            // different connection point, or none.
            Guid guid = new Guid(new byte[] { 0xa7, 0xa8, 0xcb, 0xec, 0x6d, 0x1f, 0xcf, 0x11, 0xb6, 0x97, 0, 0x20, 0xaf, 0xeb, 0x10, 160 });
            // With these interop interfaces a failing result becomes an exception. If the
            // container has no such connection point, Init throws here: m_ConnectionPoint stays
            // null, the list is not created, and the calling add_ releases the lock in its finally
            // block.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out ppCP);
            this.m_ConnectionPoint = (UCOMIConnectionPoint) ppCP;
            // The list is created only after the connection point is stored, so a fresh lookup
            // always comes with an empty list. This holds whether it is the first setup or one
            // after a full teardown.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a handler to BufferDone. Under the instance lock it sets up the connection
        /// point if needed and advises a new sink. It then records the cookie and handler on that
        /// sink before adding it to the list. The other add_ methods follow the same steps and
        /// differ only in which delegate field they set.
        /// </summary>
        public void add_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler)
        {
            // Monitor.Enter sits before the try, so Exit in finally runs only when the lock was
            // actually taken. Every add_ and remove_ locks this same object, so changes to the
            // list and the connection point never interleave.
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    // Runs on the first subscription of any event kind. It runs again on the first
                    // subscription after the last sink was removed, because that removal nulls
                    // m_ConnectionPoint.
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                // Advise comes before the sink is added to the list. If it throws, the list is
                // unchanged and no cookie exists that would later need an Unadvise.
                this.m_ConnectionPoint.Advise(sink, out cookie);
                // The cookie is what remove_ hands to Unadvise. Without it the source could not
                // tell which of several advised sinks to drop.
                sink.m_dwCookie = cookie;
                // Only this one delegate field is set on the sink. That is how remove_BufferDone
                // later tells BufferDone sinks apart from sinks of other kinds in the shared list.
                sink.m_BufferDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A new sink is made on every call, even for a handler that is already subscribed.
                // Adding the same handler twice gives two list entries with two cookies, and two
                // remove_BufferReused calls are needed to drop both.
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_BufferReusedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                // A null handler is not rejected: the sink is still advised and listed, with a
                // null field. Since remove_ matches only non-null fields, no remove_DeviceRemoval
                // call will later find this sink.
                sink.m_DeviceRemovalDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_DTConnectDoneDelegate = handler;
                // Appending keeps the list in subscription order. The remove_ methods search from
                // the front, so the oldest matching subscription is the one they remove.
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                // The starting zero only fills the out parameter and is overwritten by Advise. If
                // Advise throws, the sink is never stored, so this path never records an unset
                // cookie.
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_DTConnectStoppedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Subscriptions of different kinds share one connection point. For example, one
                // EnumBoards handler and one QueueDone handler leave two sinks with two cookies in
                // one list, while Init has run only once.
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_EnumBoardsDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    // If Init throws, the provider is left exactly as before this call. The lock
                    // is released by the finally below and no sink has been created yet.
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_EnumSSCapsDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                // The sink is added to the list only after its cookie and handler are set, and the
                // lock is still held. So no remove_ call can see a sink that lacks either value.
                sink.m_EnumSubsystemsDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Each subscription owns its own sink object. The list keeps that object reachable
                // from managed code until remove_IoComplete drops it.
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_IoCompleteDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                // Advise is called on whichever connection point is current. After a full teardown
                // this is the new one found by Init just above, never the released one.
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_MeasureDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                // The handler is kept as given. remove_OverrunError compares with Equals, so a
                // different delegate instance built for the same method and target still finds
                // this sink.
                sink.m_OverrunErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_PreTrigBufferDoneDelegate = handler;
                // After this line the list count has grown by one. The remove_ methods use that
                // count to notice when the sink they drop was the only one left.
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_QueueDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // m_ConnectionPoint is the only thing checked. The list is taken to exist whenever
                // it is non-null, which holds because Init and the teardown in remove_ set both
                // together.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_QueueStoppedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_SSEventDoneDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                // Sinks for SSEventError and SSEventDone are separate objects even when one
                // handler target serves both events. Each add_ call builds its own sink and gets
                // its own cookie.
                sink.m_SSEventErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                sink.m_dwCookie = cookie;
                sink.m_TriggerErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void add_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _DDTAcq32Events_SinkHelper sink = new _DDTAcq32Events_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sink, out cookie);
                // On success every add_ leaves m_ConnectionPoint non-null and the list non-empty,
                // which is the state the remove_ methods expect when they read the list's Count.
                sink.m_dwCookie = cookie;
                sink.m_UnderrunErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(sink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only casts and stores the container; no connection point lookup or Advise happens until
        /// the first add_. The cast queries the COM object for the interface, so an object that
        /// does not expose a connection point container fails here with an InvalidCastException.
        /// </summary>
        public _DDTAcq32Events_EventProvider(object pContainer)
        {
            this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer) pContainer;
        }

        /// <summary>
        /// Runs the finalization cleanup directly. SuppressFinalize then keeps the garbage
        /// collector from running that cleanup a second time for this object.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Unsubscribes one BufferDone handler. Under the instance lock it scans the list from the
        /// front for the first sink whose BufferDone field equals the handler, unadvises it and
        /// removes it. If that sink was the only one left of any kind, the connection point is
        /// released and the provider returns to its unset state. The other remove_ methods differ
        /// only in the field they test.
        /// </summary>
        public void remove_BufferDone(_DDTAcq32Events_BufferDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // Count is read once, before the loop. Using this snapshot works because the loop
                // returns immediately after its single RemoveAt, and the same value tells whether
                // the removed sink was the last one.
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    // The null test skips sinks made for other events, whose BufferDone field is
                    // unset. Delegate Equals is true for a delegate with the same target and
                    // method list, so a newly built delegate for the same method and object still
                    // matches.
                    if ((sink.m_BufferDoneDelegate != null) && sink.m_BufferDoneDelegate.Equals(handler))
                    {
                        // The entry is taken out of the list before Unadvise is called. From this
                        // point the sink is no longer reachable through the list.
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        // count is the size before RemoveAt, so 1 means the list is now empty.
                        // Example: sinks for BufferDone, QueueDone and TriggerError give count 3,
                        // so removing the BufferDone one keeps the connection point. Only a
                        // removal that starts from a count of 1 releases it.
                        if (count == 1)
                        {
                            // ReleaseComObject drops the runtime wrapper's reference to the
                            // connection point. Nulling both fields then makes the next add_ run
                            // Init and start with a fresh list.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_BufferReused(_DDTAcq32Events_BufferReusedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // When no sink matches, the loop simply ends and the method returns with the list
                // and connection point unchanged. A null handler never matches, because
                // Equals(null) is false for a non-null delegate.
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_BufferReusedDelegate != null) && sink.m_BufferReusedDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_DeviceRemoval(_DDTAcq32Events_DeviceRemovalEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_DeviceRemovalDelegate != null) && sink.m_DeviceRemovalDelegate.Equals(handler))
                    {
                        // Worked case: the list [A, B], where B is the DeviceRemoval sink, gives
                        // count 2. The match is at index 1, RemoveAt(1) leaves [A], and B's cookie
                        // is unadvised. Because count is 2, the connection point stays for A.
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_DTConnectDone(_DDTAcq32Events_DTConnectDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    // Because the list mixes event kinds, matching goes only through this field. A
                    // handler target that is also subscribed to another event keeps that other
                    // subscription in place.
                    if ((sink.m_DTConnectDoneDelegate != null) && sink.m_DTConnectDoneDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_DTConnectStopped(_DDTAcq32Events_DTConnectStoppedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_DTConnectStoppedDelegate != null) && sink.m_DTConnectStoppedDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        // Unadvise uses the cookie that add_DTConnectStopped saved for this exact
                        // sink. Other sinks advised on the same connection point remain advised.
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_EnumBoards(_DDTAcq32Events_EnumBoardsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_EnumBoardsDelegate != null) && sink.m_EnumBoardsDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_EnumSSCaps(_DDTAcq32Events_EnumSSCapsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_EnumSSCapsDelegate != null) && sink.m_EnumSSCapsDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            // The teardown happens while the lock is still held. A concurrent
                            // add_EnumSSCaps waits, then sees m_ConnectionPoint null and runs Init
                            // itself.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_EnumSubsystems(_DDTAcq32Events_EnumSubsystemsEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_EnumSubsystemsDelegate != null) && sink.m_EnumSubsystemsDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_IoComplete(_DDTAcq32Events_IoCompleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    // The cast expects every list entry to be a sink helper. This holds because
                    // only the add_ methods put items into the list.
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_IoCompleteDelegate != null) && sink.m_IoCompleteDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_MeasureDone(_DDTAcq32Events_MeasureDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_MeasureDoneDelegate != null) && sink.m_MeasureDoneDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_OverrunError(_DDTAcq32Events_OverrunErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_OverrunErrorDelegate != null) && sink.m_OverrunErrorDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // The list is set to null rather than cleared. This is the same state
                            // as before the first add_, so the two states cannot be told apart
                            // later.
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_PreTrigBufferDone(_DDTAcq32Events_PreTrigBufferDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_PreTrigBufferDoneDelegate != null) && sink.m_PreTrigBufferDoneDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        // The return is inside the try, so the finally block still runs
                        // Monitor.Exit before control leaves the method.
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_QueueDone(_DDTAcq32Events_QueueDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    // Handlers are compared, not sinks. The caller never sees the sink objects, so
                    // the handler given to add_QueueDone is the only key for finding its sink
                    // again.
                    if ((sink.m_QueueDoneDelegate != null) && sink.m_QueueDoneDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_QueueStopped(_DDTAcq32Events_QueueStoppedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                // The search is linear in the number of live subscriptions of all kinds. Sinks for
                // other events are visited and skipped by the null test on this field.
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_QueueStoppedDelegate != null) && sink.m_QueueStoppedDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_SSEventDone(_DDTAcq32Events_SSEventDoneEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_SSEventDoneDelegate != null) && sink.m_SSEventDoneDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_SSEventError(_DDTAcq32Events_SSEventErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_SSEventErrorDelegate != null) && sink.m_SSEventErrorDelegate.Equals(handler))
                    {
                        // Only the SSEventError field is tested here. A handler added through
                        // add_SSEventDone is therefore never removed by this method, even if it is
                        // the same delegate.
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_TriggerError(_DDTAcq32Events_TriggerErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_TriggerErrorDelegate != null) && sink.m_TriggerErrorDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        public void remove_UnderrunError(_DDTAcq32Events_UnderrunErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int index = 0; index < count; index++)
                {
                    _DDTAcq32Events_SinkHelper sink = (_DDTAcq32Events_SinkHelper) this.m_aEventSinkHelpers[index];
                    if ((sink.m_UnderrunErrorDelegate != null) && sink.m_UnderrunErrorDelegate.Equals(handler))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(index);
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        // A successful removal always leaves through this return. Reaching the end
                        // of the loop means no UnderrunError sink held this handler.
                        return;
                    }
                }
            }
            finally
            {
                // The lock is released on every path, including an exception from Unadvise or
                // ReleaseComObject. A failed removal therefore does not leave later add_ or
                // remove_ calls waiting on the lock.
                Monitor.Exit(this);
            }
        }
    }
}
