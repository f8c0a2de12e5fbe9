/*
 * Replaces the Windows Forms wrapper that the .NET ActiveX importer makes for the plot control
 * (AxDTPlot32Lib.AxDTPlot32), written in the style of AxDTAcq32 with the members the strip chart
 * and line chart controls use. AxHost creates the control named by the class id; AttachInterfaces
 * keeps its _DDTPlot32 interface in ocx, and every member checks ocx and forwards one call to it,
 * throwing InvalidActiveXStateException before the control exists. Colors cross as OLE_COLOR.
 */
namespace AxDTPlot32Lib
{
    using DTPlot32Lib;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// The wrapper that the .NET ActiveX importer generates for a control with an event interface
    /// overrides CreateSink and DetachSink and declares the control's events. This stub does
    /// neither, so the control's events are never connected through it.
    /// </summary>
    [DesignTimeVisible(true), AxHost.ClsidAttribute("{81820e40-3a07-11cf-b697-0020afeb10a0}")]
    public class AxDTPlot32 : AxHost
    {
        /// <summary>
        /// The control's dispatch interface, set by AttachInterfaces; null until the control exists.
        /// </summary>
        private DTPlot32Lib._DDTPlot32 ocx = null;

        public AxDTPlot32() : base("81820e40-3a07-11cf-b697-0020afeb10a0")
        {
        }

        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = (DTPlot32Lib._DDTPlot32) base.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// The indexed Palette property: the OLE_COLOR of the channel's trace.
        /// </summary>
        public virtual uint get_Palette(short index)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("get_Palette", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.get_Palette(index);
        }

        public virtual void set_Palette(short index, uint param0)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("set_Palette", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.set_Palette(index, param0);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(1)]
        public virtual int Buffer
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Buffer", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Buffer;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Buffer", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Buffer = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(2)]
        public virtual Color CtlBackColor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(this.ocx.CtlBackColor);
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlBackColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CtlBackColor = AxHost.GetOleColorFromColor(value);
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3)]
        public virtual Color CtlForeColor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(this.ocx.CtlForeColor);
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlForeColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CtlForeColor = AxHost.GetOleColorFromColor(value);
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4)]
        public virtual Color GridColor
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridColor", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return AxHost.GetColorFromOleColor(this.ocx.GridColor);
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridColor", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridColor = AxHost.GetOleColorFromColor(value);
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual enumDataType DataType
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataType", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DataType;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("DataType", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DataType = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(6)]
        public virtual enumLineStyle GridStyle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridStyle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridStyle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridStyle = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7)]
        public virtual enumLineStyle LineStyle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LineStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LineStyle;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LineStyle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LineStyle = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(8)]
        public virtual short LineWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LineWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LineWidth;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("LineWidth", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LineWidth = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(9)]
        public virtual short NumChannels
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("NumChannels", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.NumChannels;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("NumChannels", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.NumChannels = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(10)]
        public virtual int StripChartSize
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("StripChartSize", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.StripChartSize;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("StripChartSize", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.StripChartSize = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(11)]
        public virtual bool ForceRepaint
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ForceRepaint", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ForceRepaint;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ForceRepaint", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ForceRepaint = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(12)]
        public virtual bool GridAutoScale
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridAutoScale", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridAutoScale;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridAutoScale", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridAutoScale = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(13)]
        public virtual bool StripChartMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("StripChartMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.StripChartMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("StripChartMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.StripChartMode = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(14)]
        public virtual bool UpdateMode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UpdateMode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UpdateMode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UpdateMode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UpdateMode = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(15)]
        public virtual bool xAutoScale
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xAutoScale", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.xAutoScale;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xAutoScale", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.xAutoScale = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(16)]
        public virtual bool yAutoScale
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yAutoScale", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.yAutoScale;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yAutoScale", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.yAutoScale = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(17)]
        public virtual bool GridXOn
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXOn", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridXOn;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXOn", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridXOn = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(18)]
        public virtual bool GridYOn
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYOn", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridYOn;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYOn", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridYOn = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(19)]
        public virtual float xLength
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xLength", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.xLength;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xLength", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.xLength = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(20)]
        public virtual float xScale
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xScale", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.xScale;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xScale", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.xScale = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(21)]
        public virtual float xStart
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xStart", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.xStart;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("xStart", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.xStart = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(22)]
        public virtual float yMax
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yMax", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.yMax;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yMax", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.yMax = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(23)]
        public virtual float yMin
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yMin", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.yMin;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("yMin", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.yMin = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(24)]
        public virtual float GridXSpacing
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXSpacing", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridXSpacing;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXSpacing", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridXSpacing = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(25)]
        public virtual float GridXStart
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXStart", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridXStart;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridXStart", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridXStart = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(26)]
        public virtual float GridYSpacing
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYSpacing", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridYSpacing;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYSpacing", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridYSpacing = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(27)]
        public virtual float GridYStart
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYStart", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GridYStart;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("GridYStart", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GridYStart = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(28)]
        public virtual float SinglePoint
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SinglePoint", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.SinglePoint;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("SinglePoint", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.SinglePoint = value;
            }
        }
    }
}
