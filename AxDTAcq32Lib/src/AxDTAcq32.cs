/*
 * Hosts a COM ActiveX control inside a Windows Forms control and exposes its methods, properties
 * and notifications as ordinary .NET members. AxHost creates the COM instance; then
 * AttachInterfaces stores its typed interface in ocx, and CreateSink connects a sink object to the
 * control's outgoing event interface. DetachSink breaks that connection during teardown. Every
 * method and property checks ocx and then forwards exactly one call to it, so before the instance
 * exists, or if the cast failed, each member throws InvalidActiveXStateException. Notifications
 * flow the other way: the internal RaiseOn methods invoke delegate fields, and the public event
 * accessors build those fields up under a lock on the instance.
 */
namespace AxDTAcq32Lib
{
    using DTAcq32Lib;
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// DesignTimeVisible lets the forms designer show the control, and DefaultEvent makes a
    /// double-click in the designer wire up a BufferDone handler. The class identifier in
    /// ClsidAttribute must be identical to the string passed to the base constructor, so that both
    /// describe the same COM class.
    /// </summary>
    [DesignTimeVisible(true), DefaultEvent("BufferDone"), AxHost.ClsidAttribute("{eccba8a5-1f6d-11cf-b697-0020afeb10a0}")]
    public class AxDTAcq32 : AxHost
    {
        /// <summary>
        /// Each of these fields holds the invocation list behind the public event with the matching
        /// name. A null field means nobody is subscribed, and the matching RaiseOn method then does
        /// nothing.
        /// </summary>
        private EventHandler IoCompleteEvent;
        private EventHandler DeviceRemovalEvent;
        private EventHandler PreTrigBufferDoneEvent;
        private EventHandler DTConnectStoppedEvent;
        private EventHandler SSEventErrorEvent;
        /// <summary>
        /// The typed handler fields, unlike the plain EventHandler ones, carry an argument object
        /// from DTAcq32Lib that holds data for the notification. The matching RaiseOn method
        /// therefore takes that type, not EventArgs.
        /// </summary>
        private _DDTAcq32Events_SSEventDoneEventHandler SSEventDoneEvent;
        private EventHandler DTConnectDoneEvent;
        private _DDTAcq32Events_MeasureDoneEventHandler MeasureDoneEvent;
        private EventHandler QueueStoppedEvent;
        /// <summary>
        /// Backing field of the EnumBoardsEvent event. The doubled Event suffix keeps it distinct
        /// from the event's own name, and the add accessor, the remove accessor and
        /// RaiseOnEnumBoardsEvent must all use this one field.
        /// </summary>
        private _DDTAcq32Events_EnumBoardsEventHandler EnumBoardsEventEvent;
        private _DDTAcq32Events_EnumSSCapsEventHandler EnumSSCapsEventEvent;
        private _DDTAcq32Events_EnumSubsystemsEventHandler EnumSubsystemsEvent;
        private EventHandler UnderrunErrorEvent;
        private EventHandler OverrunErrorEvent;
        private EventHandler TriggerErrorEvent;
        private EventHandler BufferReusedEvent;
        private EventHandler QueueDoneEvent;
        private EventHandler BufferDoneEvent;
        /// <summary>
        /// The control's dispatch interface, set by AttachInterfaces. Every public member tests it
        /// for null before use, and that test is the only state check this class makes. It starts
        /// as null and stays null if the cast in AttachInterfaces throws.
        /// </summary>
        private DTAcq32Lib._DDTAcq32 ocx = null;
        /// <summary>
        /// The sink object is handed this control and registered with the COM connection point.
        /// Holding it in a field keeps a managed reference to it for as long as the connection
        /// exists.
        /// </summary>
        private AxDTAcq32EventMulticaster eventMulticaster;
        /// <summary>
        /// Represents the connection made in CreateSink; DetachSink calls Disconnect on it. It
        /// stays null unless CreateSink gets as far as constructing it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the COM class identifier to AxHost, which creates the ActiveX instance later, not
        /// in this constructor. As a result, ocx is still null when construction finishes, and any
        /// member called at that point throws.
        /// </summary>
        public AxDTAcq32() : base("eccba8a5-1f6d-11cf-b697-0020afeb10a0")
        {
            // Registers AboutBox with AxHost so the designer can offer an About command. The
            // delegate targets the virtual method, so a subclass override is the one that runs.
            base.SetAboutBoxDelegate(new AxHost.AboutBoxDelegate(this.AboutBox));
        }

        /// <summary>
        /// Shows the control's own about box. Like every member below, it first checks ocx and
        /// throws an exception naming the member and the kind of access. That way, a caller who is
        /// too early sees a clear state error rather than a NullReferenceException.
        /// </summary>
        public virtual void AboutBox()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }

        /// <summary>
        /// AxHost calls this once the ActiveX instance exists. It casts the untyped object from
        /// GetOcx to the typed interface, so the members below can make early-bound calls instead
        /// of late-bound dispatch.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // If this cast throws, the empty catch below absorbs the exception and ocx stays
                // null. The control still sits on the form, but every method and property then
                // throws InvalidActiveXStateException.
                this.ocx = (DTAcq32Lib._DDTAcq32) base.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Takes no arguments and returns nothing. The wrapper adds no catch here, so a failing COM
        /// result from the control surfaces to the caller as an exception from this call.
        /// </summary>
        public virtual void Abort()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Abort", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Abort();
        }

        /// <summary>
        /// The wrapper keeps no error state of its own. LastError and LastErrDescription therefore
        /// always read whatever the control reports at the moment they are queried.
        /// </summary>
        public virtual void ClearError()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ClearError", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ClearError();
        }

        /// <summary>
        /// Returns the control's 32-bit result unchanged. Nothing is cached or scaled here, so
        /// every call is a fresh round trip into the control.
        /// </summary>
        public virtual int CTReadEvents()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("CTReadEvents", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CTReadEvents();
        }

        /// <summary>
        /// AxHost calls this after AttachInterfaces. It depends on ocx already being set, because
        /// the connection is made against that object.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                // The sink receives this instance. The RaiseOn methods are internal, so only code
                // in this assembly, such as this sink, can fire the public events.
                this.eventMulticaster = new AxDTAcq32EventMulticaster(this);
                // Connects the sink to the control's outgoing _DDTAcq32Events interface; until
                // this succeeds, no control notification reaches any handler here. If it throws,
                // the catch absorbs the exception, cookie stays null, and the events simply never
                // fire.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DTAcq32Lib._DDTAcq32Events));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Forwards to the control. Nothing here records whether acquisition is running or paused,
        /// so the wrapper puts no order on Pause, Continue, Start and Stop; the control alone
        /// decides what an out-of-sequence call does.
        /// </summary>
        public virtual void Continue()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Continue", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Continue();
        }

        /// <summary>
        /// Property setters in this class pass each value to the control at once, with no
        /// buffering. Config therefore acts on the control's state exactly as those setters left
        /// it.
        /// </summary>
        public virtual void Config()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Config", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Config();
        }

        /// <summary>
        /// AxHost calls this during teardown to undo the connection made in CreateSink. Afterwards,
        /// notifications from the control no longer reach the RaiseOn methods or any subscriber.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // Any exception from Disconnect is absorbed so that teardown can continue. If
                // CreateSink never made a connection, cookie is null and the resulting exception
                // is absorbed here as well.
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Both arguments pass straight through as 32-bit integers with no range check. The
        /// DTConnectXferSize and DTConnectXferCount properties are separate members, and this
        /// method does not copy its arguments into them.
        /// </summary>
        public virtual void DTConnectBurst(int transferSize, int transferCount)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("DTConnectBurst", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.DTConnectBurst(transferSize, transferCount);
        }

        /// <summary>
        /// Returns nothing. Any per-board data has to come back through the typed EnumBoardsEvent
        /// event or through numBoards and get_BoardList, which each query the control afresh.
        /// </summary>
        public virtual void EnumBoards()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("EnumBoards", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnumBoards();
        }

        /// <summary>
        /// Returns nothing and takes no filter. The EnumSubsystems event and the numSubSystems and
        /// get_SubSystemList members are the only paths in this class that can carry subsystem data
        /// back.
        /// </summary>
        public virtual void EnumSS()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("EnumSS", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnumSS();
        }

        /// <summary>
        /// The 16-bit selector is passed through unchecked. The method returns nothing, so any
        /// reported values can only arrive through the typed EnumSSCapsEvent event.
        /// </summary>
        public virtual void EnumSSCaps(short uiCap)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("EnumSSCaps", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnumSSCaps(uiCap);
        }

        /// <summary>
        /// Forwards with no arguments or result. Any effect on queued buffers, and on QueueSize, is
        /// up to the control.
        /// </summary>
        public virtual void Flush()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Flush", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Flush();
        }

        /// <summary>
        /// Both the selector and the result are 16-bit, so every value this wrapper can return
        /// falls between -32768 and 32767.
        /// </summary>
        public virtual short GetDevCaps(short olDc)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetDevCaps", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetDevCaps(olDc);
        }

        /// <summary>
        /// Because an int converts implicitly to double, GetSingleValue(1, 2) compiles and reads
        /// channel 1 at gain 2.0. The swapped call GetSingleValue(2, 1) also compiles, so argument
        /// order has to be checked by eye. The int result is returned exactly as the control gives
        /// it.
        /// </summary>
        public virtual int GetSingleValue(int uiChannel, double dGain)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetSingleValue", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetSingleValue(uiChannel, dGain);
        }

        /// <summary>
        /// Returns a 32-bit integer for the selector. GetSSCapsEx takes the same kind of selector
        /// but returns a double, and the wrapper converts neither result.
        /// </summary>
        public virtual int GetSSCaps(short olSSc)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetSSCaps", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetSSCaps(olSSc);
        }

        /// <summary>
        /// Same selector type as GetSSCaps, but the result is a double. A capability with a
        /// fractional value keeps its fraction only through this member.
        /// </summary>
        public virtual double GetSSCapsEx(short olSSc)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetSSCapsEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetSSCapsEx(olSSc);
        }

        /// <summary>
        /// C# cannot declare a named indexed property, so the COM indexed property ChannelList
        /// appears as a get_/set_ method pair. The 16-bit index is not checked against ListSize
        /// here; the control decides what an out-of-range index does.
        /// </summary>
        public virtual short get_ChannelList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_ChannelList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_ChannelList(index);
        }

        /// <summary>
        /// Returns the board name at the given index as a string. Nothing is cached, so results
        /// follow whatever list the control currently holds.
        /// </summary>
        public virtual string get_BoardList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_BoardList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_BoardList(index);
        }

        /// <summary>
        /// Reads one 32-bit entry of the DIO list; set_DIOList writes the same indexed property.
        /// </summary>
        public virtual int get_DIOList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_DIOList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_DIOList(index);
        }

        /// <summary>
        /// Reads one entry of the filter list the caller configures through set_FilterList.
        /// FilterValues, just below, is a separate indexed property with no setter in this class.
        /// </summary>
        public virtual double get_FilterList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_FilterList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_FilterList(index);
        }

        /// <summary>
        /// Read-only here, unlike FilterList. numFilters is the count property this class exposes
        /// alongside it.
        /// </summary>
        public virtual double get_FilterValues(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_FilterValues", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_FilterValues(index);
        }

        /// <summary>
        /// Reads back one gain set through set_GainList. GetSingleValue and PutSingleValue take
        /// their gain as a direct argument, not from this list.
        /// </summary>
        public virtual double get_GainList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_GainList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_GainList(index);
        }

        /// <summary>
        /// Read-only counterpart of GainList, with no setter in this class; numGains is exposed
        /// alongside it.
        /// </summary>
        public virtual double get_GainValues(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_GainValues", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_GainValues(index);
        }

        /// <summary>
        /// Reads one boolean inhibit flag by index. set_InhibitList writes the same indexed
        /// property.
        /// </summary>
        public virtual bool get_InhibitList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_InhibitList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_InhibitList(index);
        }

        /// <summary>
        /// Returns a double, while the scalar MaxRange property is a float. The same range value
        /// can therefore read back with more precision here than through MaxRange.
        /// </summary>
        public virtual double get_MaxRangeValues(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_MaxRangeValues", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_MaxRangeValues(index);
        }

        /// <summary>
        /// Double-typed per-index companion of the float MinRange property; numRanges is exposed
        /// alongside it.
        /// </summary>
        public virtual double get_MinRangeValues(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_MinRangeValues", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_MinRangeValues(index);
        }

        /// <summary>
        /// The argument selects a queue, not a list position. The 16-bit result is returned as the
        /// control reports it.
        /// </summary>
        public virtual short get_QueueSize(short uiQueue)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_QueueSize", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_QueueSize(uiQueue);
        }

        /// <summary>
        /// The values are 16-bit. numResolutions is the count property exposed alongside, and the
        /// Resolution property is set separately.
        /// </summary>
        public virtual short get_ResolutionValues(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_ResolutionValues", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_ResolutionValues(index);
        }

        /// <summary>
        /// Returns a subsystem name string for the index. numSubSystems is the count property
        /// exposed alongside it.
        /// </summary>
        public virtual string get_SubSystemList(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_SubSystemList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_SubSystemList(index);
        }

        /// <summary>
        /// The duration is passed as a double with no validation. The method returns nothing, so
        /// any measured result can only come back through the typed MeasureDone event.
        /// </summary>
        public virtual void MeasureFrequency(double dCountDuration)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("MeasureFrequency", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.MeasureFrequency(dCountDuration);
        }

        /// <summary>
        /// Forwards with no arguments. Continue is the separate call that takes a paused operation
        /// forward; this wrapper does not enforce that pairing.
        /// </summary>
        public virtual void Pause()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Pause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Pause();
        }

        /// <summary>
        /// Forwards with no arguments; nothing in the wrapper changes state or blocks other members
        /// afterwards.
        /// </summary>
        public virtual void PowerOff()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("PowerOff", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PowerOff();
        }

        /// <summary>
        /// Forwards with no arguments. Calling PowerOn twice simply makes two calls; the wrapper
        /// does not track power state.
        /// </summary>
        public virtual void PowerOn()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("PowerOn", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PowerOn();
        }

        /// <summary>
        /// An int gain converts implicitly to double, so PutSingleValue(0, 1, 2048) compiles and
        /// writes value 2048 to channel 0 at gain 1.0. The last argument stays an int and is passed
        /// through unscaled.
        /// </summary>
        public virtual void PutSingleValue(int uiChannel, double dGain, int lValue)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("PutSingleValue", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PutSingleValue(uiChannel, dGain, lValue);
        }

        /// <summary>
        /// Passes sender and args through unchanged. Subscribers run synchronously on the calling
        /// thread in subscription order, and an exception from one skips the rest and propagates to
        /// the caller.
        /// </summary>
        internal void RaiseOnBufferDone(object sender, EventArgs e)
        {
            if (this.BufferDoneEvent != null)
            {
                this.BufferDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// Plain EventArgs notification. If nobody is subscribed, the call has no effect at all.
        /// </summary>
        internal void RaiseOnBufferReused(object sender, EventArgs e)
        {
            if (this.BufferReusedEvent != null)
            {
                this.BufferReusedEvent(sender, e);
            }
        }

        /// <summary>
        /// Forwards the sender and args as given; any subscriber exception propagates back to
        /// whoever raised the notification.
        /// </summary>
        internal void RaiseOnDeviceRemoval(object sender, EventArgs e)
        {
            if (this.DeviceRemovalEvent != null)
            {
                this.DeviceRemovalEvent(sender, e);
            }
        }

        /// <summary>
        /// A plain EventArgs notification with no payload; each handler gets the caller's own
        /// sender and args objects.
        /// </summary>
        internal void RaiseOnDTConnectDone(object sender, EventArgs e)
        {
            if (this.DTConnectDoneEvent != null)
            {
                this.DTConnectDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// Same pattern as the other untyped notifications: a null check, then one synchronous
        /// multicast invoke.
        /// </summary>
        internal void RaiseOnDTConnectStopped(object sender, EventArgs e)
        {
            if (this.DTConnectStoppedEvent != null)
            {
                this.DTConnectStoppedEvent(sender, e);
            }
        }

        /// <summary>
        /// Takes the typed enumeration argument object and hands that same instance to every
        /// subscriber, so a change one handler makes to it is seen by the next.
        /// </summary>
        internal void RaiseOnEnumBoardsEvent(object sender, _DDTAcq32Events_EnumBoardsEvent e)
        {
            if (this.EnumBoardsEventEvent != null)
            {
                this.EnumBoardsEventEvent(sender, e);
            }
        }

        /// <summary>
        /// Typed like RaiseOnEnumBoardsEvent. The argument object is not copied, so all handlers
        /// share it.
        /// </summary>
        internal void RaiseOnEnumSSCapsEvent(object sender, _DDTAcq32Events_EnumSSCapsEvent e)
        {
            if (this.EnumSSCapsEventEvent != null)
            {
                this.EnumSSCapsEventEvent(sender, e);
            }
        }

        /// <summary>
        /// Feeds the EnumSubsystems event; the typed argument object passes through untouched.
        /// </summary>
        internal void RaiseOnEnumSubsystems(object sender, _DDTAcq32Events_EnumSubsystemsEvent e)
        {
            if (this.EnumSubsystemsEvent != null)
            {
                this.EnumSubsystemsEvent(sender, e);
            }
        }

        /// <summary>
        /// An untyped notification; when no handler is attached, the notification is silently
        /// dropped.
        /// </summary>
        internal void RaiseOnIoComplete(object sender, EventArgs e)
        {
            if (this.IoCompleteEvent != null)
            {
                this.IoCompleteEvent(sender, e);
            }
        }

        /// <summary>
        /// Hands the typed measurement argument object to subscribers unchanged. This is the only
        /// path in the class that can deliver a MeasureFrequency result.
        /// </summary>
        internal void RaiseOnMeasureDone(object sender, _DDTAcq32Events_MeasureDoneEvent e)
        {
            if (this.MeasureDoneEvent != null)
            {
                this.MeasureDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// An untyped error notification. The wrapper does not update any state of its own when it
        /// fires.
        /// </summary>
        internal void RaiseOnOverrunError(object sender, EventArgs e)
        {
            if (this.OverrunErrorEvent != null)
            {
                this.OverrunErrorEvent(sender, e);
            }
        }

        /// <summary>
        /// Same null check and synchronous invoke pattern as the other EventArgs notifications.
        /// </summary>
        internal void RaiseOnPreTrigBufferDone(object sender, EventArgs e)
        {
            if (this.PreTrigBufferDoneEvent != null)
            {
                this.PreTrigBufferDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// Invokes QueueDone subscribers in the order they were added.
        /// </summary>
        internal void RaiseOnQueueDone(object sender, EventArgs e)
        {
            if (this.QueueDoneEvent != null)
            {
                this.QueueDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// An untyped notification; an exception from one handler prevents the later handlers from
        /// running.
        /// </summary>
        internal void RaiseOnQueueStopped(object sender, EventArgs e)
        {
            if (this.QueueStoppedEvent != null)
            {
                this.QueueStoppedEvent(sender, e);
            }
        }

        /// <summary>
        /// Hands the typed argument object, as received, to every SSEventDone subscriber.
        /// </summary>
        internal void RaiseOnSSEventDone(object sender, _DDTAcq32Events_SSEventDoneEvent e)
        {
            if (this.SSEventDoneEvent != null)
            {
                this.SSEventDoneEvent(sender, e);
            }
        }

        /// <summary>
        /// An untyped error notification, dropped silently when no handler is attached.
        /// </summary>
        internal void RaiseOnSSEventError(object sender, EventArgs e)
        {
            if (this.SSEventErrorEvent != null)
            {
                this.SSEventErrorEvent(sender, e);
            }
        }

        /// <summary>
        /// A plain EventArgs notification; the wrapper neither logs it nor records it.
        /// </summary>
        internal void RaiseOnTriggerError(object sender, EventArgs e)
        {
            if (this.TriggerErrorEvent != null)
            {
                this.TriggerErrorEvent(sender, e);
            }
        }

        /// <summary>
        /// The last of the RaiseOn methods; it follows the same null check and single multicast
        /// invoke as the rest.
        /// </summary>
        internal void RaiseOnUnderrunError(object sender, EventArgs e)
        {
            if (this.UnderrunErrorEvent != null)
            {
                this.UnderrunErrorEvent(sender, e);
            }
        }

        /// <summary>
        /// Forwards to the control. Property values and event subscriptions held on the .NET side
        /// are not touched, because the only state this class keeps is ocx, the sink and the
        /// handler fields.
        /// </summary>
        public virtual void Reset()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Reset", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Reset();
        }

        /// <summary>
        /// Writes one channel-list entry. Index and value are both 16-bit; the value is named
        /// param0 after the indexed property's value slot, and neither is checked against ListSize.
        /// </summary>
        public virtual void set_ChannelList(short index, short param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_ChannelList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_ChannelList(index, param0);
        }

        /// <summary>
        /// Writes a 32-bit DIO list entry at a 16-bit index, forwarded without validation.
        /// </summary>
        public virtual void set_DIOList(short index, int param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_DIOList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_DIOList(index, param0);
        }

        /// <summary>
        /// Writes one filter entry as a double. Reading the same index back through get_FilterList
        /// returns whatever the control then stores.
        /// </summary>
        public virtual void set_FilterList(short index, double param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_FilterList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_FilterList(index, param0);
        }

        /// <summary>
        /// Writes one gain entry as a double; an int argument such as 2 converts implicitly to 2.0.
        /// </summary>
        public virtual void set_GainList(short index, double param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_GainList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_GainList(index, param0);
        }

        /// <summary>
        /// Writes one boolean inhibit flag at the given index.
        /// </summary>
        public virtual void set_InhibitList(short index, bool param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_InhibitList", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_InhibitList(index, param0);
        }

        /// <summary>
        /// Takes no arguments. Configuration must already be on the control, because setters
        /// forward immediately and this call passes nothing extra.
        /// </summary>
        public virtual void Start()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Start", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Start();
        }

        /// <summary>
        /// Forwards with no arguments; Abort is a separate member, and the wrapper does not relate
        /// the two.
        /// </summary>
        public virtual void Stop()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Stop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Stop();
        }

        /// <summary>
        /// Default event of the control, fed by RaiseOnBufferDone. The add and remove accessors are
        /// explicit so that they can be synchronized.
        /// </summary>
        public event EventHandler BufferDone
        {
            // On an instance accessor, Synchronized locks this object, so concurrent adds and
            // removes from different threads do not lose each other's changes.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                // Delegate.Combine returns value itself when the field is null. For example,
                // adding A and then B gives the list [A, B], and adding A twice makes A run twice
                // per notification.
                this.BufferDoneEvent = (EventHandler) Delegate.Combine(this.BufferDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Delegate.Remove takes out the last occurrence of value. Removing a handler that
                // is not subscribed leaves the list as it is, and removing the only handler sets
                // the field back to null.
                this.BufferDoneEvent = (EventHandler) Delegate.Remove(this.BufferDoneEvent, value);
            }
        }

        /// <summary>
        /// Same synchronized Combine and Remove pattern as BufferDone, backed by BufferReusedEvent.
        /// </summary>
        public event EventHandler BufferReused
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.BufferReusedEvent = (EventHandler) Delegate.Combine(this.BufferReusedEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.BufferReusedEvent = (EventHandler) Delegate.Remove(this.BufferReusedEvent, value);
            }
        }

        /// <summary>
        /// Backed by DeviceRemovalEvent and fed by RaiseOnDeviceRemoval.
        /// </summary>
        public event EventHandler DeviceRemoval
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.DeviceRemovalEvent = (EventHandler) Delegate.Combine(this.DeviceRemovalEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.DeviceRemovalEvent = (EventHandler) Delegate.Remove(this.DeviceRemovalEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by DTConnectDoneEvent.
        /// </summary>
        public event EventHandler DTConnectDone
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.DTConnectDoneEvent = (EventHandler) Delegate.Combine(this.DTConnectDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.DTConnectDoneEvent = (EventHandler) Delegate.Remove(this.DTConnectDoneEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by DTConnectStoppedEvent.
        /// </summary>
        public event EventHandler DTConnectStopped
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.DTConnectStoppedEvent = (EventHandler) Delegate.Combine(this.DTConnectStoppedEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.DTConnectStoppedEvent = (EventHandler) Delegate.Remove(this.DTConnectStoppedEvent, value);
            }
        }

        /// <summary>
        /// The event is named EnumBoardsEvent, so its backing field carries a second Event suffix;
        /// its handlers receive the typed enumeration argument object.
        /// </summary>
        public event _DDTAcq32Events_EnumBoardsEventHandler EnumBoardsEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.EnumBoardsEventEvent = (_DDTAcq32Events_EnumBoardsEventHandler) Delegate.Combine(this.EnumBoardsEventEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.EnumBoardsEventEvent = (_DDTAcq32Events_EnumBoardsEventHandler) Delegate.Remove(this.EnumBoardsEventEvent, value);
            }
        }

        /// <summary>
        /// Typed event backed by EnumSSCapsEventEvent; it is the return path for calls to
        /// EnumSSCaps.
        /// </summary>
        public event _DDTAcq32Events_EnumSSCapsEventHandler EnumSSCapsEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.EnumSSCapsEventEvent = (_DDTAcq32Events_EnumSSCapsEventHandler) Delegate.Combine(this.EnumSSCapsEventEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.EnumSSCapsEventEvent = (_DDTAcq32Events_EnumSSCapsEventHandler) Delegate.Remove(this.EnumSSCapsEventEvent, value);
            }
        }

        /// <summary>
        /// Typed event backed by EnumSubsystemsEvent; its name, unlike EnumBoardsEvent, has no
        /// Event suffix.
        /// </summary>
        public event _DDTAcq32Events_EnumSubsystemsEventHandler EnumSubsystems
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.EnumSubsystemsEvent = (_DDTAcq32Events_EnumSubsystemsEventHandler) Delegate.Combine(this.EnumSubsystemsEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.EnumSubsystemsEvent = (_DDTAcq32Events_EnumSubsystemsEventHandler) Delegate.Remove(this.EnumSubsystemsEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by IoCompleteEvent.
        /// </summary>
        public event EventHandler IoComplete
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.IoCompleteEvent = (EventHandler) Delegate.Combine(this.IoCompleteEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.IoCompleteEvent = (EventHandler) Delegate.Remove(this.IoCompleteEvent, value);
            }
        }

        /// <summary>
        /// Typed event carrying a measurement argument object, backed by MeasureDoneEvent.
        /// </summary>
        public event _DDTAcq32Events_MeasureDoneEventHandler MeasureDone
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.MeasureDoneEvent = (_DDTAcq32Events_MeasureDoneEventHandler) Delegate.Combine(this.MeasureDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.MeasureDoneEvent = (_DDTAcq32Events_MeasureDoneEventHandler) Delegate.Remove(this.MeasureDoneEvent, value);
            }
        }

        /// <summary>
        /// Untyped error event, backed by OverrunErrorEvent.
        /// </summary>
        public event EventHandler OverrunError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.OverrunErrorEvent = (EventHandler) Delegate.Combine(this.OverrunErrorEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.OverrunErrorEvent = (EventHandler) Delegate.Remove(this.OverrunErrorEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by PreTrigBufferDoneEvent.
        /// </summary>
        public event EventHandler PreTrigBufferDone
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.PreTrigBufferDoneEvent = (EventHandler) Delegate.Combine(this.PreTrigBufferDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.PreTrigBufferDoneEvent = (EventHandler) Delegate.Remove(this.PreTrigBufferDoneEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by QueueDoneEvent.
        /// </summary>
        public event EventHandler QueueDone
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.QueueDoneEvent = (EventHandler) Delegate.Combine(this.QueueDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.QueueDoneEvent = (EventHandler) Delegate.Remove(this.QueueDoneEvent, value);
            }
        }

        /// <summary>
        /// Untyped event, backed by QueueStoppedEvent.
        /// </summary>
        public event EventHandler QueueStopped
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.QueueStoppedEvent = (EventHandler) Delegate.Combine(this.QueueStoppedEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.QueueStoppedEvent = (EventHandler) Delegate.Remove(this.QueueStoppedEvent, value);
            }
        }

        /// <summary>
        /// Typed event backed by SSEventDoneEvent; it is the only subsystem notification here that
        /// carries a payload.
        /// </summary>
        public event _DDTAcq32Events_SSEventDoneEventHandler SSEventDone
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.SSEventDoneEvent = (_DDTAcq32Events_SSEventDoneEventHandler) Delegate.Combine(this.SSEventDoneEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.SSEventDoneEvent = (_DDTAcq32Events_SSEventDoneEventHandler) Delegate.Remove(this.SSEventDoneEvent, value);
            }
        }

        /// <summary>
        /// Untyped error event, backed by SSEventErrorEvent.
        /// </summary>
        public event EventHandler SSEventError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.SSEventErrorEvent = (EventHandler) Delegate.Combine(this.SSEventErrorEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.SSEventErrorEvent = (EventHandler) Delegate.Remove(this.SSEventErrorEvent, value);
            }
        }

        /// <summary>
        /// Untyped error event, backed by TriggerErrorEvent.
        /// </summary>
        public event EventHandler TriggerError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.TriggerErrorEvent = (EventHandler) Delegate.Combine(this.TriggerErrorEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.TriggerErrorEvent = (EventHandler) Delegate.Remove(this.TriggerErrorEvent, value);
            }
        }

        /// <summary>
        /// Untyped error event, backed by UnderrunErrorEvent; it is the last event declared.
        /// </summary>
        public event EventHandler UnderrunError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.UnderrunErrorEvent = (EventHandler) Delegate.Combine(this.UnderrunErrorEvent, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.UnderrunErrorEvent = (EventHandler) Delegate.Remove(this.UnderrunErrorEvent, value);
            }
        }

        /// <summary>
        /// Hidden serialization stops the designer from writing this value into generated form
        /// code, so it must be assigned at run time once the control exists, or the setter throws.
        /// DispId gives the control's dispatch member number for the property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(38)]
        public virtual string Board
        {
            get
            {
                // The exception names PropertyGet here and PropertySet in the setter, so the
                // message shows which direction was attempted before the control existed.
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Board", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Board;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Board", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Board = value;
            }
        }

        /// <summary>
        /// A negative dispatch identifier marks a stock property defined by OLE Automation rather
        /// than one of the control's own numbered members. The string passes through unchanged in
        /// both directions.
        /// </summary>
        [DispId(-518), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Caption
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Caption;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Caption", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Caption = value;
            }
        }

        /// <summary>
        /// A 16-bit mode value, forwarded without range checks; the designer keeps no copy, because
        /// serialization is hidden.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(21)]
        public virtual short CascadeMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CascadeMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CascadeMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CascadeMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CascadeMode = value;
            }
        }

        /// <summary>
        /// A 16-bit value passed straight through. Reading it always asks the control, so it
        /// reflects any change the control made itself.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual short ChannelType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ChannelType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ChannelType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ChannelType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ChannelType = value;
            }
        }

        /// <summary>
        /// A 32-bit divider. This class does not relate it to Frequency or ClockSource; each is
        /// forwarded on its own.
        /// </summary>
        [DispId(10), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ClockDivider
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockDivider", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ClockDivider;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockDivider", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ClockDivider = value;
            }
        }

        /// <summary>
        /// A 16-bit prescale value, forwarded as is in both directions.
        /// </summary>
        [DispId(83), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short ClockPrescale
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockPrescale", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ClockPrescale;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockPrescale", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ClockPrescale = value;
            }
        }

        /// <summary>
        /// A 16-bit source selector; the wrapper neither validates nor converts it.
        /// </summary>
        [DispId(8), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short ClockSource
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockSource", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ClockSource;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ClockSource", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ClockSource = value;
            }
        }

        /// <summary>
        /// A 16-bit counter/timer mode, forwarded directly. CTReadEvents is a separate method and
        /// does not read this property.
        /// </summary>
        [DispId(20), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short CTMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CTMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CTMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CTMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CTMode = value;
            }
        }

        /// <summary>
        /// A 16-bit value; get and set each make one call into the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(15)]
        public virtual short DataFlow
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataFlow", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataFlow;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataFlow", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DataFlow = value;
            }
        }

        /// <summary>
        /// A string passed in both directions without trimming or validation. Board is a separate
        /// string property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(42)]
        public virtual string DeviceName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DeviceName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DeviceName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DeviceName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DeviceName = value;
            }
        }

        /// <summary>
        /// A 16-bit usage flag, forwarded as is.
        /// </summary>
        [DispId(3), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short DmaUsage
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DmaUsage", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DmaUsage;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DmaUsage", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DmaUsage = value;
            }
        }

        /// <summary>
        /// A 32-bit count forwarded directly. DTConnectBurst takes its own count argument and does
        /// not write this property.
        /// </summary>
        [DispId(30), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int DTConnectXferCount
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DTConnectXferCount", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DTConnectXferCount;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DTConnectXferCount", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DTConnectXferCount = value;
            }
        }

        /// <summary>
        /// A 32-bit size, paired with DTConnectXferCount but set independently.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(29)]
        public virtual int DTConnectXferSize
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DTConnectXferSize", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DTConnectXferSize;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DTConnectXferSize", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DTConnectXferSize = value;
            }
        }

        /// <summary>
        /// A 16-bit value. Nothing in GetSingleValue or PutSingleValue applies it; any effect
        /// belongs to the control.
        /// </summary>
        [DispId(6), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Encoding
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Encoding", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Encoding;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Encoding", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Encoding = value;
            }
        }

        /// <summary>
        /// A double passed both ways unchanged. Whether the control stores exactly the value
        /// written is its own matter, so read it back to see what was applied.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(2)]
        public virtual double Frequency
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Frequency", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Frequency;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Frequency", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Frequency = value;
            }
        }

        /// <summary>
        /// A 16-bit gate setting, forwarded without checks.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(17)]
        public virtual short GateType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GateType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GateType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GateType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GateType = value;
            }
        }

        /// <summary>
        /// A 32-bit integer, readable and writable; the wrapper stores nothing and applies no
        /// meaning to it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1)]
        public virtual int hDass
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hDass", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.hDass;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hDass", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.hDass = value;
            }
        }

        /// <summary>
        /// A 32-bit integer forwarded in both directions, just like hDass.
        /// </summary>
        [DispId(35), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int hDev
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hDev", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.hDev;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hDev", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.hDev = value;
            }
        }

        /// <summary>
        /// A stock dispatch identifier with a 16-bit type. The value is whatever the control
        /// reports, returned without conversion.
        /// </summary>
        [DispId(-515), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short hWnd
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.hWnd;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.hWnd = value;
            }
        }

        /// <summary>
        /// A 32-bit code read from the control, with a setter also forwarded. ClearError is the
        /// separate method member.
        /// </summary>
        [DispId(40), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastError
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LastError;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LastError", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LastError = value;
            }
        }

        /// <summary>
        /// The description string paired with LastError; both are read live from the control on
        /// each access.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(41)]
        public virtual string LastErrDescription
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LastErrDescription", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LastErrDescription;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LastErrDescription", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LastErrDescription = value;
            }
        }

        /// <summary>
        /// A 32-bit count. The indexed list methods take 16-bit indexes, so in this class an index
        /// can only reach 32767 even if ListSize is larger.
        /// </summary>
        [DispId(37), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ListSize
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ListSize", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ListSize;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ListSize", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ListSize = value;
            }
        }

        /// <summary>
        /// A 16-bit edge selector, forwarded directly; MeasureStopEdge is set separately.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(81)]
        public virtual short MeasureStartEdge
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MeasureStartEdge", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MeasureStartEdge;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MeasureStartEdge", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MeasureStartEdge = value;
            }
        }

        /// <summary>
        /// A 16-bit edge selector that pairs with MeasureStartEdge; the wrapper applies no ordering
        /// between the two.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(82)]
        public virtual short MeasureStopEdge
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MeasureStopEdge", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MeasureStopEdge;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MeasureStopEdge", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MeasureStopEdge = value;
            }
        }

        /// <summary>
        /// A 32-bit count forwarded as is.
        /// </summary>
        [DispId(79), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int MultiScanCount
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MultiScanCount", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MultiScanCount;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MultiScanCount", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MultiScanCount = value;
            }
        }

        /// <summary>
        /// A single-precision float. For example, writing 0.1 stores the nearest float, about
        /// 0.100000001, while 10.0 is exact; get_MaxRangeValues returns doubles instead.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(14)]
        public virtual float MaxRange
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MaxRange", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MaxRange;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MaxRange", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MaxRange = value;
            }
        }

        /// <summary>
        /// A float like MaxRange, so the same precision limits apply; the wrapper does not compare
        /// MinRange against MaxRange.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(13)]
        public virtual float MinRange
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MinRange", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.MinRange;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("MinRange", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.MinRange = value;
            }
        }

        /// <summary>
        /// A 16-bit count that also has a setter; any write is passed to the control, which decides
        /// whether it has an effect.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(36)]
        public virtual short numBoards
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numBoards", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numBoards;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numBoards", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numBoards = value;
            }
        }

        /// <summary>
        /// A 16-bit count for the FilterValues list, readable and writable through the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(26)]
        public virtual short numFilters
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numFilters", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numFilters;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numFilters", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numFilters = value;
            }
        }

        /// <summary>
        /// A 16-bit count for the GainValues list; the wrapper does not use it to bound indexes.
        /// </summary>
        [DispId(25), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short numGains
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numGains", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numGains;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numGains", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numGains = value;
            }
        }

        /// <summary>
        /// A 16-bit count for the range value lists, forwarded both ways.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(24)]
        public virtual short numRanges
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numRanges", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numRanges;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numRanges", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numRanges = value;
            }
        }

        /// <summary>
        /// A 16-bit count for get_ResolutionValues, not checked against any index here.
        /// </summary>
        [DispId(23), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short numResolutions
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numResolutions", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numResolutions;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numResolutions", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numResolutions = value;
            }
        }

        /// <summary>
        /// A 16-bit count for get_SubSystemList, forwarded both ways.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(31)]
        public virtual short numSubSystems
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numSubSystems", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.numSubSystems;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("numSubSystems", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.numSubSystems = value;
            }
        }

        /// <summary>
        /// A 16-bit value; PreTrigBufferDone is the related event exposed by this class.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(80)]
        public virtual short PreTrigger
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PreTrigger", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PreTrigger;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PreTrigger", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PreTrigger = value;
            }
        }

        /// <summary>
        /// A double, forwarded unchanged; PulseType is a separate 16-bit property.
        /// </summary>
        [DispId(19), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual double PulseWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PulseWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PulseWidth;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PulseWidth", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PulseWidth = value;
            }
        }

        /// <summary>
        /// A 16-bit pulse type value, forwarded directly.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(18)]
        public virtual short PulseType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PulseType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PulseType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("PulseType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PulseType = value;
            }
        }

        /// <summary>
        /// A 32-bit value. get_QueueSize takes a 16-bit queue number, so this property and that
        /// method use different integer widths.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(27)]
        public virtual int Queue
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Queue", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Queue;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Queue", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Queue = value;
            }
        }

        /// <summary>
        /// Forwarded in both directions like every other property; the wrapper attaches no meaning
        /// to the value.
        /// </summary>
        [DispId(22), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int RESERVED
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RESERVED", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RESERVED;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RESERVED", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RESERVED = value;
            }
        }

        /// <summary>
        /// A double, passed through; RetriggerMode and Retrigger are separate 16-bit properties.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(9)]
        public virtual double RetriggerFreq
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RetriggerFreq", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RetriggerFreq;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RetriggerFreq", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RetriggerFreq = value;
            }
        }

        /// <summary>
        /// A 16-bit mode value, independent of RetriggerFreq here.
        /// </summary>
        [DispId(39), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short RetriggerMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RetriggerMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RetriggerMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RetriggerMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RetriggerMode = value;
            }
        }

        /// <summary>
        /// A 16-bit value with dispatch identifier 78, distinct from RetriggerMode.
        /// </summary>
        [DispId(78), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Retrigger
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Retrigger", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Retrigger;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Retrigger", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Retrigger = value;
            }
        }

        /// <summary>
        /// A 16-bit value; get_ResolutionValues lists values by index, but this setter does not
        /// check against that list.
        /// </summary>
        [DispId(11), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Resolution
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Resolution", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Resolution;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Resolution", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Resolution = value;
            }
        }

        /// <summary>
        /// A 16-bit range selector. MinRange and MaxRange are separate float properties and are not
        /// derived from it here.
        /// </summary>
        [DispId(12), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short Range
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Range", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Range;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Range", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Range = value;
            }
        }

        /// <summary>
        /// A 16-bit element number, forwarded directly.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(34)]
        public virtual short SubSysElement
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSysElement", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubSysElement;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSysElement", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SubSysElement = value;
            }
        }

        /// <summary>
        /// A 16-bit type selector, set independently of SubSystem and SubSysElement.
        /// </summary>
        [DispId(33), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short SubSysType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSysType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubSysType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSysType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SubSysType = value;
            }
        }

        /// <summary>
        /// A 16-bit subsystem selector, passed through both ways.
        /// </summary>
        [DispId(32), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short SubSystem
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSystem", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SubSystem;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SubSystem", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SubSystem = value;
            }
        }

        /// <summary>
        /// A 16-bit usage value, forwarded as is.
        /// </summary>
        [DispId(28), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short SyncDIOUsage
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SyncDIOUsage", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SyncDIOUsage;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SyncDIOUsage", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SyncDIOUsage = value;
            }
        }

        /// <summary>
        /// A 16-bit input selector, forwarded without checks.
        /// </summary>
        [DispId(85), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short IndexInput
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IndexInput", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IndexInput;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IndexInput", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.IndexInput = value;
            }
        }

        /// <summary>
        /// A 16-bit flag; Trigger is a separate property.
        /// </summary>
        [DispId(4), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual short TriggeredScan
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("TriggeredScan", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TriggeredScan;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("TriggeredScan", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TriggeredScan = value;
            }
        }

        /// <summary>
        /// A 16-bit trigger selector. TriggerError is the related notification event in this class.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7)]
        public virtual short Trigger
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Trigger", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Trigger;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Trigger", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Trigger = value;
            }
        }

        /// <summary>
        /// A 16-bit mode value, forwarded without checks.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(16)]
        public virtual short WrapMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WrapMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.WrapMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("WrapMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.WrapMode = value;
            }
        }

        /// <summary>
        /// The last property: a 16-bit value with the same guard-and-forward pattern as all the
        /// others.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(84)]
        public virtual short X4Scaling
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("X4Scaling", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.X4Scaling;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("X4Scaling", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.X4Scaling = value;
            }
        }
    }
}
