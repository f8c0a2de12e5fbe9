/*
 * Replaces the DTPlot32 plot ActiveX control with a plain control that draws the channels' points
 * it is given: either the samples of the data buffer named by Buffer (NumChannels interleaved
 * channels of unsigned or signed codes or Single values, as DataType says, read through
 * libolsim.so), or, point by point, the values set through SinglePoint, which go to the channels in
 * turn and are kept up to StripChartSize per channel. It shows xLength points from xStart between
 * yMin and yMax (or the data's own limits with xAutoScale / yAutoScale), with the grid and colours
 * set, each channel in its Palette colour.
 */
namespace DTPlot32StandIn
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using DTPlot32Lib;

    [Guid("81820E40-3A07-11CF-B697-0020AFEB10A0")]
    public class SimulatedDTPlot32 : Control, _DDTPlot32
    {
        private static readonly Color[] defaultPalette = { Color.Yellow, Color.Lime, Color.Blue, Color.Magenta, Color.Orange, Color.White, Color.Red, Color.DodgerBlue };
        private readonly Dictionary<short, uint> palette = new Dictionary<short, uint>();
        private List<float>[] points = new List<float>[0];
        private int buffer, nextChannel;
        private short numChannels = 1;
        private int stripChartSize = 10000;
        private float length = 100, start, low = -10, high = 10;

        public SimulatedDTPlot32()
        {
            this.SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            this.CtlBackColor = (uint) ColorTranslator.ToOle(Color.Black);
            this.CtlForeColor = (uint) ColorTranslator.ToOle(Color.White);
            this.GridColor = (uint) ColorTranslator.ToOle(Color.DarkGreen);
            this.LineWidth = 1;
            this.UpdateMode = true;
            this.Clear();
        }

        /// <summary>The channels' points, one list per channel.</summary>
        public IList<float>[] Points
        {
            get { return this.points; }
        }

        private void Clear()
        {
            this.points = new List<float>[Math.Max((short) 1, this.numChannels)];
            for (int i = 0; i < this.points.Length; i++)
            {
                this.points[i] = new List<float>();
            }
            this.nextChannel = 0;
        }

        private void Changed()
        {
            if (this.UpdateMode || this.ForceRepaint)
            {
                this.Invalidate();
            }
        }

        /// <summary>
        /// Takes the samples of the buffer at once; 0 clears the plot.
        /// </summary>
        public int Buffer
        {
            get { return this.buffer; }
            set
            {
                this.buffer = value;
                this.Clear();
                int valid, width;
                IntPtr data;
                if (value != 0 && NativeMethods.olDmGetValidSamples(value, out valid) == 0
                    && NativeMethods.olDmGetDataWidth(value, out width) == 0 && NativeMethods.olDmGetBufferPtr(value, out data) == 0)
                {
                    for (int i = 0; i < valid; i++)
                    {
                        float y;
                        if (this.DataType == enumDataType.Float9 && width == 4)
                        {
                            y = BitConverter.ToSingle(BitConverter.GetBytes(Marshal.ReadInt32(data, i * 4)), 0);
                        }
                        else if (width == 2)
                        {
                            short code = Marshal.ReadInt16(data, i * 2);
                            y = this.DataType == enumDataType.Signed ? code : (ushort) code;
                        }
                        else
                        {
                            int code = Marshal.ReadInt32(data, i * width);
                            y = this.DataType == enumDataType.Signed ? code : (uint) code;
                        }
                        this.points[i % this.points.Length].Add(y);
                    }
                }
                this.Changed();
            }
        }

        /// <summary>
        /// Adds one point to the next channel in turn.
        /// </summary>
        public float SinglePoint
        {
            get
            {
                List<float> last = this.points[(this.nextChannel + this.points.Length - 1) % this.points.Length];
                return last.Count > 0 ? last[last.Count - 1] : 0;
            }
            set
            {
                List<float> channel = this.points[this.nextChannel];
                channel.Add(value);
                if (channel.Count > Math.Max(1, this.stripChartSize))
                {
                    channel.RemoveAt(0);
                }
                this.nextChannel = (this.nextChannel + 1) % this.points.Length;
                this.Changed();
            }
        }

        public short NumChannels
        {
            get { return this.numChannels; }
            set
            {
                this.numChannels = value;
                this.Clear();
                this.Changed();
            }
        }

        public int StripChartSize
        {
            get { return this.stripChartSize; }
            set { this.stripChartSize = value; }
        }

        public uint get_Palette(short index)
        {
            uint color;
            return this.palette.TryGetValue(index, out color) ? color : (uint) ColorTranslator.ToOle(defaultPalette[index % defaultPalette.Length]);
        }

        public void set_Palette(short index, uint p1)
        {
            this.palette[index] = p1;
        }

        public float xLength { get { return this.length; } set { this.length = value; this.Changed(); } }
        public float xStart { get { return this.start; } set { this.start = value; this.Changed(); } }
        public float yMax { get { return this.high; } set { this.high = value; this.Changed(); } }
        public float yMin { get { return this.low; } set { this.low = value; this.Changed(); } }
        public uint CtlBackColor { get; set; }
        public uint CtlForeColor { get; set; }
        public uint GridColor { get; set; }
        public enumDataType DataType { get; set; }
        public enumLineStyle GridStyle { get; set; }
        public enumLineStyle LineStyle { get; set; }
        public short LineWidth { get; set; }
        public bool ForceRepaint { get; set; }
        public bool GridAutoScale { get; set; }
        public bool StripChartMode { get; set; }
        public bool UpdateMode { get; set; }
        public bool xAutoScale { get; set; }
        public bool yAutoScale { get; set; }
        public bool GridXOn { get; set; }
        public bool GridYOn { get; set; }
        public float xScale { get; set; }
        public float GridXSpacing { get; set; }
        public float GridXStart { get; set; }
        public float GridYSpacing { get; set; }
        public float GridYStart { get; set; }
        public float get_MarkerV1Data(short index) { return 0; }
        public void set_MarkerV1Data(short index, float p1) { }
        public float get_MarkerV2Data(short index) { return 0; }
        public void set_MarkerV2Data(short index, float p1) { }
        /// <summary>
        /// AboutBox shows nothing in this stub, unlike an ActiveX control's AboutBox, which by
        /// convention opens the control's About dialog.
        /// </summary>
        public void AboutBox() { }

        private static DashStyle Dash(enumLineStyle style)
        {
            switch (style)
            {
                case enumLineStyle.Dash: return DashStyle.Dash;
                case enumLineStyle.Dot: return DashStyle.Dot;
                case enumLineStyle.DashDot: return DashStyle.DashDot;
                case enumLineStyle.DashDotDot: return DashStyle.DashDotDot;
                default: return DashStyle.Solid;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            Rectangle area = this.ClientRectangle;
            g.Clear(ColorTranslator.FromOle(unchecked((int) this.CtlBackColor)));
            float x0 = this.xStart, x1 = this.xStart + this.xLength, y0 = this.yMin, y1 = this.yMax;
            if (this.xAutoScale || this.yAutoScale)
            {
                int count = 0;
                float low = float.MaxValue, high = float.MinValue;
                foreach (List<float> channel in this.points)
                {
                    count = Math.Max(count, channel.Count);
                    foreach (float y in channel)
                    {
                        low = Math.Min(low, y);
                        high = Math.Max(high, y);
                    }
                }
                if (this.xAutoScale && count > 1)
                {
                    x0 = 0;
                    x1 = count - 1;
                }
                if (this.yAutoScale && count > 0 && high > low)
                {
                    y0 = low;
                    y1 = high;
                }
            }
            if (area.Width < 2 || area.Height < 2 || x1 <= x0 || y1 <= y0)
            {
                return;
            }
            Func<float, float> px = x => area.Left + (x - x0) / (x1 - x0) * (area.Width - 1);
            Func<float, float> py = y => area.Bottom - 1 - (y - y0) / (y1 - y0) * (area.Height - 1);
            using (Pen grid = new Pen(ColorTranslator.FromOle(unchecked((int) this.GridColor))) { DashStyle = Dash(this.GridStyle) })
            {
                if (this.GridXOn && this.GridXSpacing > 0)
                {
                    for (float x = this.GridXStart; x <= x1; x += this.GridXSpacing)
                    {
                        if (x >= x0) g.DrawLine(grid, px(x), area.Top, px(x), area.Bottom);
                    }
                }
                if (this.GridYOn && this.GridYSpacing > 0)
                {
                    for (float y = y0 + (this.GridYStart - y0) % this.GridYSpacing; y <= y1; y += this.GridYSpacing)
                    {
                        g.DrawLine(grid, area.Left, py(y), area.Right, py(y));
                    }
                }
            }
            for (short c = 0; c < this.points.Length; c++)
            {
                List<float> channel = this.points[c];
                List<PointF> line = new List<PointF>();
                int first = Math.Max(0, (int) Math.Floor(x0)), last = Math.Min(channel.Count - 1, (int) Math.Ceiling(x1));
                for (int i = first; i <= last; i++)
                {
                    line.Add(new PointF(px(i), Math.Max(-1e5f, Math.Min(1e5f, py(channel[i])))));
                }
                if (line.Count > 1)
                {
                    using (Pen pen = new Pen(ColorTranslator.FromOle(unchecked((int) this.get_Palette(c))), Math.Max((short) 1, this.LineWidth)) { DashStyle = Dash(this.LineStyle) })
                    {
                        g.DrawLines(pen, line.ToArray());
                    }
                }
            }
        }

        private static class NativeMethods
        {
            [DllImport("olsim")]
            public static extern int olDmGetValidSamples(int handle, out int samples);

            [DllImport("olsim")]
            public static extern int olDmGetDataWidth(int handle, out int width);

            [DllImport("olsim")]
            public static extern int olDmGetBufferPtr(int handle, out IntPtr data);
        }
    }
}
