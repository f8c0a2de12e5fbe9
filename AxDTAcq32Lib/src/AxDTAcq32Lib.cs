/*
 * Turns each callback of the DTAcq32Lib._DDTAcq32Events interface into a call on the owning
 * AxDTAcq32 control, so hosts can subscribe with ordinary .NET handlers. Callbacks without data
 * pass a fresh EventArgs. Callbacks with ref parameters wrap their values in one of the small
 * argument classes here, raise, then copy the fields back so a handler's edits reach the caller.
 * The multicaster keeps only the parent reference, which has to be set before any callback
 * arrives.
 */
namespace AxDTAcq32Lib
{
    /// <summary>
    /// Carries the status of SSEventDone; the field is public and writable so a handler can replace
    /// it before SSEventDone copies it back.
    /// </summary>
    public class _DDTAcq32Events_SSEventDoneEvent
    {
        public int lStatus = 0;
        public _DDTAcq32Events_SSEventDoneEvent(int lStatus)
        {
            this.lStatus = lStatus;
        }
    }

    /// <summary>
    /// Holds the frequency from MeasureDone; a handler's change to it is returned to the caller
    /// once the raise call comes back.
    /// </summary>
    public class _DDTAcq32Events_MeasureDoneEvent
    {
        public float frequency = 0;
        public _DDTAcq32Events_MeasureDoneEvent(float frequency)
        {
            this.frequency = frequency;
        }
    }

    /// <summary>
    /// Pairs a board name with its driver entry for each EnumBoards callback; the constructor
    /// always overwrites the empty defaults, so a null passed in stays null.
    /// </summary>
    public class _DDTAcq32Events_EnumBoardsEvent
    {
        public string boardName = "";
        public string driverEntry = "";
        public _DDTAcq32Events_EnumBoardsEvent(string boardName, string driverEntry)
        {
            this.boardName = boardName;
            this.driverEntry = driverEntry;
        }
    }

    /// <summary>
    /// Carries one capability code and its two float parameters from EnumSSCaps; all three are
    /// copied back after raising.
    /// </summary>
    public class _DDTAcq32Events_EnumSSCapsEvent
    {
        public short capability = 0;
        public float param1 = 0;
        public float param2 = 0;
        public _DDTAcq32Events_EnumSSCapsEvent(short capability, float param1, float param2)
        {
            this.capability = capability;
            this.param1 = param1;
            this.param2 = param2;
        }
    }

    /// <summary>
    /// Carries a subsystem's description, type and element from EnumSubsystems, each returned to
    /// the caller after raising.
    /// </summary>
    public class _DDTAcq32Events_EnumSubsystemsEvent
    {
        public string description = "";
        public short sSType = 0;
        public short sSElement = 0;
        public _DDTAcq32Events_EnumSubsystemsEvent(string description, short sSType, short sSElement)
        {
            this.description = description;
            this.sSType = sSType;
            this.sSElement = sSElement;
        }
    }


    /// <summary>
    /// Every callback forwards to the parent with the parent itself as sender; the methods are
    /// virtual so a subclass can intercept any of them.
    /// </summary>
    public class AxDTAcq32EventMulticaster :  DTAcq32Lib._DDTAcq32Events
    {
        /// <summary>
        /// Must be non-null: every callback dereferences it without a check.
        /// </summary>
        private AxDTAcq32 parent;

        public AxDTAcq32EventMulticaster(AxDTAcq32 parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// Parameterless callbacks like this one build a new EventArgs each time and return nothing
        /// to the caller.
        /// </summary>
        public virtual void IoComplete()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnIoComplete(parent, e);
        }

        public virtual void DeviceRemoval()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDeviceRemoval(parent, e);
        }

        public virtual void PreTrigBufferDone()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnPreTrigBufferDone(parent, e);
        }

        public virtual void DTConnectStopped()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDTConnectStopped(parent, e);
        }

        public virtual void SSEventError()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnSSEventError(parent, e);
        }

        /// <summary>
        /// Wraps the status, raises, then writes e.lStatus back; if the callback supplies 0 and a
        /// handler sets e.lStatus to 5, the caller sees 5. With no change, the original value
        /// returns unchanged.
        /// </summary>
        public virtual void SSEventDone(ref int lStatus)
        {
            _DDTAcq32Events_SSEventDoneEvent e =
                new _DDTAcq32Events_SSEventDoneEvent(lStatus);
            parent.RaiseOnSSEventDone(parent, e);
            lStatus = e.lStatus;
        }

        public virtual void DTConnectDone()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnDTConnectDone(parent, e);
        }

        public virtual void MeasureDone(ref float frequency)
        {
            _DDTAcq32Events_MeasureDoneEvent e =
                new _DDTAcq32Events_MeasureDoneEvent(frequency);
            parent.RaiseOnMeasureDone(parent, e);
            frequency = e.frequency;
        }

        public virtual void QueueStopped()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnQueueStopped(parent, e);
        }

        /// <summary>
        /// Both strings are copied back after the raise, so a handler can alter the board name or
        /// driver entry the caller sees.
        /// </summary>
        public virtual void EnumBoards(ref string boardName, ref string driverEntry)
        {
            _DDTAcq32Events_EnumBoardsEvent e =
                new _DDTAcq32Events_EnumBoardsEvent(boardName, driverEntry);
            parent.RaiseOnEnumBoardsEvent(parent, e);
            boardName = e.boardName;
            driverEntry = e.driverEntry;
        }

        /// <summary>
        /// The round trip covers all three values, so a handler may adjust the capability code or
        /// either parameter.
        /// </summary>
        public virtual void EnumSSCaps(ref short capability, ref float param1, ref float param2)
        {
            _DDTAcq32Events_EnumSSCapsEvent e =
                 new _DDTAcq32Events_EnumSSCapsEvent(capability, param1, param2);
            parent.RaiseOnEnumSSCapsEvent(parent, e);
            capability = e.capability;
            param1 = e.param1;
            param2 = e.param2;
        }

        /// <summary>
        /// The same round trip as EnumSSCaps, applied to a subsystem's description, type and
        /// element.
        /// </summary>
        public virtual void EnumSubsystems(ref string description, ref short sSType, ref short sSElement)
        {
            _DDTAcq32Events_EnumSubsystemsEvent e =
                new _DDTAcq32Events_EnumSubsystemsEvent(description, sSType, sSElement);
            parent.RaiseOnEnumSubsystems(parent, e);

            description = e.description;
            sSType = e.sSType;
            sSElement = e.sSElement;
        }

        public virtual void UnderrunError()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnUnderrunError(parent, e);
        }

        public virtual void OverrunError()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOverrunError(parent, e);
        }

        public virtual void TriggerError()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnTriggerError(parent, e);
        }

        public virtual void BufferReused()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnBufferReused(parent, e);
        }

        public virtual void QueueDone()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnQueueDone(parent, e);
        }

        public virtual void BufferDone()
        {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnBufferDone(parent, e);
        }
    }



    /// <summary>
    /// Typed handler for the EnumBoards event; it gets the parent control as sender and may edit
    /// e's fields before they are copied back.
    /// </summary>
    public delegate void _DDTAcq32Events_EnumBoardsEventHandler(
        object sender, _DDTAcq32Events_EnumBoardsEvent e);

    public delegate void _DDTAcq32Events_EnumSSCapsEventHandler(
        object sender, _DDTAcq32Events_EnumSSCapsEvent e);

    public delegate void _DDTAcq32Events_EnumSubsystemsEventHandler(
        object sender, _DDTAcq32Events_EnumSubsystemsEvent e);

    public delegate void _DDTAcq32Events_MeasureDoneEventHandler(
        object sender, _DDTAcq32Events_MeasureDoneEvent e);

    public delegate void _DDTAcq32Events_SSEventDoneEventHandler(
        object sender, _DDTAcq32Events_SSEventDoneEvent e);
}
