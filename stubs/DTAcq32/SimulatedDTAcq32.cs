/*
 * Replaces the DTAcq32 data acquisition ActiveX control and the board it drives with a simulated
 * board. It implements _DDTAcq32 and raises the _DDTAcq32Events to the sinks advised on its
 * connection point: each board has an analog input (16 single-ended or 8 differential channels,
 * 16 bits, ranges -10..10 V and 0..10 V, gains 1, 2, 4, 8), an analog output (2 channels), a
 * digital input and a digital output port (8 bits; the input reads back what the output last
 * wrote, as if wired together). Continuous acquisition fills the queued buffers at Frequency for
 * the channels in ChannelList: setting Queue adds a ready buffer, reading it takes a done one (0
 * when none). The buffers are those of libolsim.so, the library that also stands in for the
 * driver DLLs, so both sides reach them by handle. The channels' voltages and the number of boards
 * come from BoardSettings (the SRE_SIMULATED_BOARD environment variable).
 */
namespace DTAcq32StandIn
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;
    using System.Windows.Forms;
    using DTAcq32Lib;

    [Guid("ECCBA8A5-1F6D-11CF-B697-0020AFEB10A0")]
    public class SimulatedDTAcq32 : Control, _DDTAcq32, IConnectionPointContainer
    {
        private const int DeviceBase = 0x4000; // libolsim.so reads the board index from hDev
        private const int ErrorBadArgument = 22, ErrorNotOpen = 125, ErrorNoBuffers = 31, ErrorRunning = 32;

        private sealed class SubsystemModel
        {
            public short Type, Resolution, Encoding, SingleEnded, Differential, Dma, Gain;
            public string Description;
            public double[] Gains, MinRanges, MaxRanges;
            public double MaxFrequency, MinFrequency;
        }

        private static readonly SubsystemModel[] models =
        {
            new SubsystemModel { Type = 0, Description = "A/D", Resolution = 16, SingleEnded = 16, Differential = 8, Dma = 1, Gain = 1,
                Gains = new double[] { 1, 2, 4, 8 }, MinRanges = new double[] { -10, 0 }, MaxRanges = new double[] { 10, 10 }, MaxFrequency = 100000, MinFrequency = 0.75 },
            new SubsystemModel { Type = 1, Description = "D/A", Resolution = 16, SingleEnded = 2, Differential = 0,
                Gains = new double[] { 1 }, MinRanges = new double[] { -10 }, MaxRanges = new double[] { 10 }, MaxFrequency = 100000, MinFrequency = 0.75 },
            new SubsystemModel { Type = 2, Description = "DIN", Resolution = 8, SingleEnded = 1, Differential = 0,
                Gains = new double[] { 1 }, MinRanges = new double[0], MaxRanges = new double[0] },
            new SubsystemModel { Type = 3, Description = "DOUT", Resolution = 8, SingleEnded = 1, Differential = 0,
                Gains = new double[] { 1 }, MinRanges = new double[0], MaxRanges = new double[0] },
        };

        private static readonly Dictionary<int, int> digitalLines = new Dictionary<int, int>(); // board -> port value
        private readonly object sync = new object(), ticking = new object();
        private readonly ConnectionPoint events;
        private readonly Stopwatch clock = Stopwatch.StartNew();
        private readonly Random random = new Random();
        private readonly Queue<int> ready = new Queue<int>(), done = new Queue<int>();
        private readonly Dictionary<short, short> channelList = new Dictionary<short, short>();
        private readonly Dictionary<short, double> gainList = new Dictionary<short, double>();
        private readonly double[] analogOutputs = new double[2];
        private BoardSettings settings = BoardSettings.Read();
        private SubsystemModel model = models[0];
        private string board = string.Empty;
        private int boardIndex = -1;
        private short type, element, range;
        private double frequency = 1000;
        private System.Threading.Timer timer;
        private bool running;
        private int current, filled;
        private long produced;
        private double startTime;

        public SimulatedDTAcq32()
        {
            this.events = new ConnectionPoint(this);
            this.Visible = true;
            this.SelectSubsystem(0, 0);
        }

        #region Connection point

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            // EnumConnectionPoints throws NotSupportedException in this stub, so a COM caller gets
            // a failure HRESULT. A COM connection point container instead hands back an enumerator
            // over its connection points.
            throw new NotSupportedException();
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            // For any interface other than _DDTAcq32Events, this stub sets ppCP to null and
            // returns normally. The COM contract for FindConnectionPoint has that call fail with
            // CONNECT_E_NOCONNECTION.
            ppCP = riid == typeof(_DDTAcq32Events).GUID ? this.events : null;
        }

        private sealed class ConnectionPoint : IConnectionPoint
        {
            private readonly IConnectionPointContainer owner;
            private readonly Dictionary<int, _DDTAcq32Events> sinks = new Dictionary<int, _DDTAcq32Events>();
            private int next;

            public ConnectionPoint(IConnectionPointContainer owner)
            {
                this.owner = owner;
            }

            public void GetConnectionInterface(out Guid pIID) { pIID = typeof(_DDTAcq32Events).GUID; }

            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { ppCPC = this.owner; }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                lock (this.sinks)
                {
                    pdwCookie = ++this.next;
                    // A sink that does not implement _DDTAcq32Events makes this cast throw
                    // InvalidCastException. The COM contract for Advise names
                    // CONNECT_E_CANNOTCONNECT for that case.
                    this.sinks.Add(pdwCookie, (_DDTAcq32Events) pUnkSink);
                }
            }

            public void Unadvise(int dwCookie)
            {
                lock (this.sinks)
                {
                    // An unknown cookie is ignored here, since Dictionary.Remove then just returns
                    // false. The COM contract for Unadvise has that call fail with
                    // CONNECT_E_NOCONNECTION.
                    this.sinks.Remove(dwCookie);
                }
            }

            public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }

            public _DDTAcq32Events[] Sinks
            {
                get { lock (this.sinks) { return new List<_DDTAcq32Events>(this.sinks.Values).ToArray(); } }
            }
        }

        /// <summary>
        /// Calls the event on every sink: on the window's thread once the control has a handle, as
        /// an ActiveX control does, else on the calling thread.
        /// </summary>
        private void Raise(Action<_DDTAcq32Events> call)
        {
            MethodInvoker raise = delegate
            {
                foreach (_DDTAcq32Events sink in this.events.Sinks)
                {
                    call(sink);
                }
            };
            if (this.IsHandleCreated && !this.IsDisposed)
            {
                try
                {
                    this.BeginInvoke(raise);
                    return;
                }
                catch (InvalidOperationException)
                {
                }
            }
            raise();
        }

        #endregion

        #region Board and subsystem

        private COMException Fail(int code, string description)
        {
            this.LastError = code;
            this.LastErrDescription = description;
            return new COMException(description, code);
        }

        public string Board
        {
            get { return this.board; }
            set
            {
                this.Abort();
                if (string.IsNullOrEmpty(value))
                {
                    this.board = string.Empty;
                    this.boardIndex = -1;
                    return;
                }
                this.settings = BoardSettings.Read();
                int index = Array.IndexOf(this.settings.BoardNames, value);
                if (index < 0)
                {
                    throw this.Fail(ErrorNotOpen, "Board " + value + " not found.");
                }
                this.board = value;
                this.boardIndex = index;
                this.SelectSubsystem(this.type, this.element);
            }
        }

        public short numBoards
        {
            get { return (short) this.settings.BoardNames.Length; }
            set { }
        }

        public string get_BoardList(short index)
        {
            return index >= 0 && index < this.settings.BoardNames.Length ? this.settings.BoardNames[index] : string.Empty;
        }

        public void EnumBoards()
        {
            this.settings = BoardSettings.Read();
            foreach (string name in this.settings.BoardNames)
            {
                string boardName = name, driver = "OLSIM";
                this.Raise(sink => sink.EnumBoards(ref boardName, ref driver));
            }
        }

        public short numSubSystems
        {
            get { return (short) models.Length; }
            set { }
        }

        public string get_SubSystemList(short index)
        {
            return index >= 0 && index < models.Length ? models[index].Description : string.Empty;
        }

        public void EnumSS()
        {
            foreach (SubsystemModel m in models)
            {
                string description = m.Description;
                short ssType = m.Type, ssElement = 0;
                this.Raise(sink => sink.EnumSubsystems(ref description, ref ssType, ref ssElement));
            }
        }

        public void EnumSSCaps(short uiCap)
        {
        }

        public short SubSysType
        {
            get { return this.type; }
            set { this.SelectSubsystem(value, this.element); }
        }

        public short SubSysElement
        {
            get { return this.element; }
            set { this.SelectSubsystem(this.type, value); }
        }

        public short SubSystem
        {
            get { return this.type; }
            set { this.SelectSubsystem(value, this.element); }
        }

        /// <summary>
        /// Selects a subsystem of the board and returns its settings to their defaults.
        /// </summary>
        private void SelectSubsystem(short ssType, short ssElement)
        {
            if (ssType < 0 || ssType >= models.Length || ssElement != 0)
            {
                throw this.Fail(ErrorBadArgument, "The board has no such subsystem.");
            }
            this.Abort();
            this.type = ssType;
            this.element = ssElement;
            this.model = models[ssType];
            this.Resolution = this.model.Resolution;
            this.Encoding = 0;
            this.Range = 0;
            this.DataFlow = 0;
            this.WrapMode = 0;
            this.ListSize = 1;
            this.channelList.Clear();
            this.gainList.Clear();
        }

        public int hDev
        {
            get { return this.boardIndex < 0 ? 0 : DeviceBase + this.boardIndex; }
            set { }
        }

        public int hDass
        {
            get { return this.boardIndex < 0 ? 0 : ((this.boardIndex + 1) << 8) | (this.type << 4) | (this.element + 1); }
            set { }
        }

        public string DeviceName
        {
            get { return this.board; }
            set { }
        }

        public short GetDevCaps(short olDc)
        {
            return (short) (olDc == 0 ? models.Length : 0);
        }

        /// <summary>
        /// Answers the capability codes the callers ask: 0 single-ended and 1 differential channel
        /// counts, 6 DMA channels, 12 and 13 single-ended and differential support, 23 triggered
        /// scan, 32 programmable gain, 54 simultaneous sample and hold; 0 for the rest.
        /// </summary>
        public int GetSSCaps(short OlSSc)
        {
            switch (OlSSc)
            {
                case 0: return this.model.SingleEnded;
                case 1: return this.model.Differential;
                case 6: return this.model.Dma;
                case 12: return this.model.SingleEnded > 0 ? 1 : 0;
                case 13: return this.model.Differential > 0 ? 1 : 0;
                case 32: return this.model.Gains.Length > 1 ? 1 : 0;
                default: return 0;
            }
        }

        /// <summary>
        /// 61 and 62 the highest and lowest throughput, 68 and 69 the low and high end of the
        /// first range, 72 the resolution; 0 for the rest.
        /// </summary>
        public double GetSSCapsEx(short OlSSc)
        {
            switch (OlSSc)
            {
                case 61: return this.model.MaxFrequency;
                case 62: return this.model.MinFrequency;
                case 68: return this.model.MinRanges.Length > 0 ? this.model.MinRanges[0] : 0;
                case 69: return this.model.MaxRanges.Length > 0 ? this.model.MaxRanges[0] : 0;
                case 72: return this.model.Resolution;
                default: return 0;
            }
        }

        #endregion

        #region Ranges, gains and lists

        public short Range
        {
            get { return this.range; }
            set
            {
                if (value < 0 || (value >= this.model.MinRanges.Length && value != 0))
                {
                    throw this.Fail(ErrorBadArgument, "Invalid range.");
                }
                this.range = value;
                this.MinRange = this.model.MinRanges.Length > 0 ? (float) this.model.MinRanges[value] : 0;
                this.MaxRange = this.model.MaxRanges.Length > 0 ? (float) this.model.MaxRanges[value] : 0;
            }
        }

        public float MinRange { get; set; }

        public float MaxRange { get; set; }

        public short numRanges { get { return (short) this.model.MinRanges.Length; } set { } }

        public double get_MinRangeValues(short index) { return this.model.MinRanges[index]; }

        public double get_MaxRangeValues(short index) { return this.model.MaxRanges[index]; }

        public short numGains { get { return (short) this.model.Gains.Length; } set { } }

        public double get_GainValues(short index) { return this.model.Gains[index]; }

        public short numResolutions { get { return 1; } set { } }

        public short get_ResolutionValues(short index) { return this.model.Resolution; }

        public short numFilters { get; set; }

        public double get_FilterValues(short index) { return 0; }

        public double get_FilterList(short index) { return 0; }

        public void set_FilterList(short index, double p1) { }

        public short get_ChannelList(short index)
        {
            short channel;
            return this.channelList.TryGetValue(index, out channel) ? channel : (short) 0;
        }

        public void set_ChannelList(short index, short p1)
        {
            int count = this.ChannelType == 1 ? this.model.Differential : this.model.SingleEnded;
            if (p1 < 0 || p1 >= Math.Max(count, 1))
            {
                throw this.Fail(ErrorBadArgument, "Invalid channel " + p1 + ".");
            }
            this.channelList[index] = p1;
        }

        public double get_GainList(short index)
        {
            double gain;
            return this.gainList.TryGetValue(index, out gain) ? gain : 1.0;
        }

        public void set_GainList(short index, double p1)
        {
            if (Array.IndexOf(this.model.Gains, p1) < 0)
            {
                throw this.Fail(ErrorBadArgument, "Invalid gain " + p1 + ".");
            }
            this.gainList[index] = p1;
        }

        public bool get_InhibitList(short index) { return false; }

        public void set_InhibitList(short index, bool p1) { }

        public int get_DIOList(short index) { return 0; }

        public void set_DIOList(short index, int p1) { }

        #endregion

        #region Single values

        /// <summary>
        /// Converts a voltage at the input to the code the converter gives in the present range,
        /// resolution and encoding (0 offset binary, 1 two's complement).
        /// </summary>
        private int ToCode(double volts)
        {
            double full = Math.Pow(2, this.Resolution);
            double code = Math.Round((volts - this.MinRange) / (this.MaxRange - this.MinRange) * full);
            code = Math.Max(0, Math.Min(full - 1, code));
            return (int) (this.Encoding == 1 ? code - full / 2 : code);
        }

        private double FromCode(int code)
        {
            double full = Math.Pow(2, this.Resolution);
            double offset = this.Encoding == 1 ? code + full / 2 : code;
            return offset * (this.MaxRange - this.MinRange) / full + this.MinRange;
        }

        private double Voltage(int channel, double time)
        {
            BoardSettings.Channel c = this.settings.For(channel);
            double noise = 0;
            if (c.Noise > 0)
            {
                double u1, u2;
                lock (this.random)
                {
                    u1 = 1.0 - this.random.NextDouble();
                    u2 = this.random.NextDouble();
                }
                noise = c.Noise * Math.Sqrt(-2.0 * Math.Log(u1)) * Math.Cos(2 * Math.PI * u2);
            }
            return c.Mean + c.Amplitude * Math.Sin(2 * Math.PI * c.Frequency * time) + noise;
        }

        private void RequireBoard()
        {
            if (this.boardIndex < 0)
            {
                throw this.Fail(ErrorNotOpen, "No board is open.");
            }
        }

        public int GetSingleValue(int uiChannel, double dGain)
        {
            this.RequireBoard();
            lock (digitalLines)
            {
                switch (this.type)
                {
                    case 0:
                        return this.ToCode(this.Voltage(uiChannel, this.clock.Elapsed.TotalSeconds) * dGain);
                    case 2:
                        int value;
                        return digitalLines.TryGetValue(this.boardIndex, out value) ? value : this.settings.DigitalInput;
                    default:
                        throw this.Fail(ErrorBadArgument, "The subsystem gives no single value.");
                }
            }
        }

        public void PutSingleValue(int uiChannel, double dGain, int lValue)
        {
            this.RequireBoard();
            lock (digitalLines)
            {
                switch (this.type)
                {
                    case 1:
                        if (uiChannel < 0 || uiChannel >= this.analogOutputs.Length)
                        {
                            throw this.Fail(ErrorBadArgument, "Invalid channel " + uiChannel + ".");
                        }
                        this.analogOutputs[uiChannel] = this.FromCode(lValue);
                        break;
                    case 3:
                        digitalLines[this.boardIndex] = lValue & 0xFF;
                        break;
                    default:
                        throw this.Fail(ErrorBadArgument, "The subsystem takes no single value.");
                }
            }
        }

        #endregion

        #region Buffers and acquisition

        public int Queue
        {
            get
            {
                lock (this.sync)
                {
                    return this.done.Count > 0 ? this.done.Dequeue() : 0;
                }
            }
            set
            {
                lock (this.sync)
                {
                    if (value != 0)
                    {
                        this.ready.Enqueue(value);
                    }
                }
            }
        }

        /// <summary>
        /// The size of the ready (0), done (1) or in-process (2) queue.
        /// </summary>
        public short get_QueueSize(short uiQueue)
        {
            lock (this.sync)
            {
                return (short) (uiQueue == 0 ? this.ready.Count : uiQueue == 1 ? this.done.Count : this.current != 0 ? 1 : 0);
            }
        }

        public double Frequency
        {
            get { return this.frequency; }
            set { this.frequency = Math.Max(this.model.MinFrequency, Math.Min(this.model.MaxFrequency > 0 ? this.model.MaxFrequency : value, value)); }
        }

        public void Config()
        {
            this.RequireBoard();
            if (this.running)
            {
                throw this.Fail(ErrorRunning, "The subsystem is running.");
            }
        }

        public void Start()
        {
            this.RequireBoard();
            lock (this.sync)
            {
                if (this.running)
                {
                    throw this.Fail(ErrorRunning, "The subsystem is running.");
                }
                if (this.type != 0 || this.DataFlow == 1)
                {
                    throw this.Fail(ErrorBadArgument, "Only continuous analog input is simulated.");
                }
                if (this.ready.Count == 0)
                {
                    throw this.Fail(ErrorNoBuffers, "No buffers are queued.");
                }
                this.settings = BoardSettings.Read();
                this.running = true;
                this.produced = 0;
                this.startTime = this.clock.Elapsed.TotalSeconds;
                this.timer = new System.Threading.Timer(this.Tick, null, 10, 10);
            }
        }

        public void Stop()
        {
            this.Halt();
        }

        public void Abort()
        {
            this.Halt();
        }

        public void Reset()
        {
            this.Halt();
        }

        public void Pause()
        {
        }

        public void Continue()
        {
        }

        /// <summary>
        /// Moves the ready buffers to the done queue.
        /// </summary>
        public void Flush()
        {
            lock (this.sync)
            {
                while (this.ready.Count > 0)
                {
                    int handle = this.ready.Dequeue();
                    NativeMethods.olDmSetValidSamples(handle, 0);
                    this.done.Enqueue(handle);
                }
            }
        }

        /// <summary>
        /// Stops at once; a buffer being filled goes to the done queue with the samples it holds.
        /// </summary>
        private void Halt()
        {
            System.Threading.Timer stopped;
            lock (this.sync)
            {
                stopped = this.timer;
                this.timer = null;
                this.running = false;
                if (this.current != 0)
                {
                    NativeMethods.olDmSetValidSamples(this.current, this.filled);
                    this.done.Enqueue(this.current);
                    this.current = 0;
                }
            }
            if (stopped != null)
            {
                stopped.Dispose();
            }
        }

        /// <summary>
        /// Writes the samples due since the start into the queued buffers, one channel list entry
        /// after another, and raises BufferDone for each buffer filled. When no buffer is ready
        /// the operation stops with QueueDone, or with WrapMode multiple reuses the oldest done
        /// buffer (BufferReused), or, having none, stops with OverrunError.
        /// </summary>
        private void Tick(object state)
        {
            // Timer callbacks may overlap; one at a time keeps the events in order.
            if (!Monitor.TryEnter(this.ticking))
            {
                return;
            }
            try
            {
                this.Produce();
            }
            finally
            {
                Monitor.Exit(this.ticking);
            }
        }

        private void Produce()
        {
            List<Action<_DDTAcq32Events>> raised = new List<Action<_DDTAcq32Events>>();
            lock (this.sync)
            {
                if (!this.running)
                {
                    return;
                }
                double now = this.clock.Elapsed.TotalSeconds;
                long due = Math.Min((long) ((now - this.startTime) * this.frequency), this.produced + (long) this.frequency + 1);
                int entries = Math.Max(1, this.ListSize);
                while (this.running && this.produced < due)
                {
                    if (this.current == 0)
                    {
                        if (this.ready.Count > 0)
                        {
                            this.current = this.ready.Dequeue();
                        }
                        else if (this.WrapMode == 1 && this.done.Count > 0)
                        {
                            this.current = this.done.Dequeue();
                            raised.Add(sink => sink.BufferReused());
                        }
                        else
                        {
                            this.running = false;
                            raised.Add(this.WrapMode == 1 ? (Action<_DDTAcq32Events>) (sink => sink.OverrunError()) : (sink => sink.QueueDone()));
                            raised.Add(sink => sink.QueueStopped());
                            break;
                        }
                        this.filled = 0;
                    }
                    int capacity, width;
                    IntPtr data;
                    if (NativeMethods.olDmGetMaxSamples(this.current, out capacity) != 0
                        || NativeMethods.olDmGetDataWidth(this.current, out width) != 0
                        || NativeMethods.olDmGetBufferPtr(this.current, out data) != 0)
                    {
                        this.current = 0;
                        this.running = false;
                        raised.Add(sink => sink.OverrunError());
                        break;
                    }
                    while (this.filled < capacity && this.produced < due)
                    {
                        short entry = (short) (this.produced % entries);
                        double time = this.startTime + this.produced / this.frequency;
                        int code = this.ToCode(this.Voltage(this.get_ChannelList(entry), time) * this.get_GainList(entry));
                        if (width == 2)
                        {
                            Marshal.WriteInt16(data, this.filled * 2, unchecked((short) code));
                        }
                        else
                        {
                            Marshal.WriteInt32(data, this.filled * width, code);
                        }
                        this.filled++;
                        this.produced++;
                    }
                    if (this.filled >= capacity)
                    {
                        NativeMethods.olDmSetValidSamples(this.current, this.filled);
                        this.done.Enqueue(this.current);
                        this.current = 0;
                        raised.Add(sink => sink.BufferDone());
                    }
                }
                if (!this.running && this.timer != null)
                {
                    this.timer.Dispose();
                    this.timer = null;
                }
            }
            foreach (Action<_DDTAcq32Events> call in raised)
            {
                this.Raise(call);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                this.Halt();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Other members

        public int LastError { get; set; }

        public string LastErrDescription { get; set; }

        public void ClearError()
        {
            this.LastError = 0;
            this.LastErrDescription = string.Empty;
        }

        public string Caption { get; set; }
        public short CascadeMode { get; set; }
        public short ChannelType { get; set; }
        public int ClockDivider { get; set; }
        public short ClockPrescale { get; set; }
        public short ClockSource { get; set; }
        public short CTMode { get; set; }
        public short DataFlow { get; set; }
        public short DmaUsage { get; set; }
        public int DTConnectXferCount { get; set; }
        public int DTConnectXferSize { get; set; }
        public short Encoding { get; set; }
        public short GateType { get; set; }
        short _DDTAcq32.hWnd { get; set; }
        public int ListSize { get; set; }
        public short MeasureStartEdge { get; set; }
        public short MeasureStopEdge { get; set; }
        public int MultiScanCount { get; set; }
        public short PreTrigger { get; set; }
        public double PulseWidth { get; set; }
        public short PulseType { get; set; }
        public int RESERVED { get; set; }
        public double RetriggerFreq { get; set; }
        public short RetriggerMode { get; set; }
        public short Retrigger { get; set; }
        public short Resolution { get; set; }
        public short SyncDIOUsage { get; set; }
        public short IndexInput { get; set; }
        public short TriggeredScan { get; set; }
        public short Trigger { get; set; }
        public short WrapMode { get; set; }
        public short X4Scaling { get; set; }

        public int CTReadEvents() { return 0; }
        public void MeasureFrequency(double dCountDuration) { }
        public void DTConnectBurst(int TransferSize, int TransferCount) { }
        public void PowerOn() { }
        public void PowerOff() { }
        public void AboutBox() { }

        #endregion

        private static class NativeMethods
        {
            [DllImport("olsim")]
            public static extern int olDmGetBufferPtr(int handle, out IntPtr data);

            [DllImport("olsim")]
            public static extern int olDmGetMaxSamples(int handle, out int samples);

            [DllImport("olsim")]
            public static extern int olDmGetDataWidth(int handle, out int width);

            [DllImport("olsim")]
            public static extern int olDmSetValidSamples(int handle, int samples);
        }
    }
}
