/*
 * Replaces System.Windows.Forms.AxHost for the ActiveX wrappers AxDTAcq32 and AxDTPlot32, whose
 * namespaces bind the name AxHost to this type before the using directive's: Mono can construct the
 * real AxHost but hosts no ActiveX control in it. Like AxHost it creates the control named by the
 * class id, here the managed stand-in class carrying that Guid, when initialization ends or the
 * handle is made, then calls the wrapper's AttachInterfaces and CreateSink; Dispose calls
 * DetachSink. The same file builds AxDTAcq32Lib.AxHost and, with AXDTPLOT32 defined,
 * AxDTPlot32Lib.AxHost.
 */
#if AXDTPLOT32
namespace AxDTPlot32Lib
#else
namespace AxDTAcq32Lib
#endif
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Drawing;
    using System.Reflection;
    using System.Runtime.InteropServices.ComTypes;
    using System.Windows.Forms;

    public class AxHost : Control, ISupportInitialize
    {
        private static readonly Dictionary<Guid, Type> classes = new Dictionary<Guid, Type>();
        private readonly Guid clsid;
        private object instance;
        private AboutBoxDelegate aboutBox;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        public delegate void AboutBoxDelegate();

        public enum ActiveXInvokeKind
        {
            MethodInvoke,
            PropertyGet,
            PropertySet
        }

        [AttributeUsage(AttributeTargets.Class, Inherited = false)]
        public sealed class ClsidAttribute : Attribute
        {
            private readonly string val;

            public ClsidAttribute(string clsid)
            {
                this.val = clsid;
            }

            public string Value
            {
                get { return this.val; }
            }
        }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base(string.Format("The ActiveX control is not created yet: {0} ({1}).", name, kind))
            {
            }
        }

        /// <summary>
        /// Advises the sink on the source's connection point for the event interface, as the
        /// ActiveX host does; Disconnect unadvises it. It holds no finalizer.
        /// </summary>
        public class ConnectionPointCookie
        {
            private IConnectionPoint connectionPoint;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                IConnectionPointContainer container = source as IConnectionPointContainer;
                if (container == null)
                {
                    throw new InvalidCastException("The source object is not a connection point container.");
                }
                Guid iid = eventInterface.GUID;
                container.FindConnectionPoint(ref iid, out this.connectionPoint);
                if (this.connectionPoint == null)
                {
                    throw new ArgumentException("The source has no connection point for " + eventInterface.Name + ".");
                }
                this.connectionPoint.Advise(sink, out this.cookie);
            }

            public void Disconnect()
            {
                if (this.connectionPoint != null)
                {
                    this.connectionPoint.Unadvise(this.cookie);
                    this.connectionPoint = null;
                }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ContainerControl ContainingControl { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            this.CreateInstance();
        }

        public object GetOcx()
        {
            return this.instance;
        }

        public void ShowAboutBox()
        {
            if (this.aboutBox != null)
            {
                this.aboutBox();
            }
        }

        protected void SetAboutBoxDelegate(AboutBoxDelegate d)
        {
            this.aboutBox = d;
        }

        protected virtual void AttachInterfaces()
        {
        }

        protected virtual void CreateSink()
        {
        }

        protected virtual void DetachSink()
        {
        }

        protected static Color GetColorFromOleColor(uint color)
        {
            return ColorTranslator.FromOle(unchecked((int) color));
        }

        protected static uint GetOleColorFromColor(Color color)
        {
            return unchecked((uint) ColorTranslator.ToOle(color));
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            this.CreateInstance();
            base.OnHandleCreated(e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.instance != null)
            {
                this.DetachSink();
                IDisposable disposable = this.instance as IDisposable;
                this.instance = null;
                if (disposable != null)
                {
                    disposable.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Creates the class whose Guid is the class id, as COM would from its registration, and
        /// hosts it when it is a control.
        /// </summary>
        private void CreateInstance()
        {
            if (this.instance != null || this.IsDisposed)
            {
                return;
            }
            Type type = FindClass(this.clsid);
            if (type == null)
            {
                return;
            }
            this.instance = Activator.CreateInstance(type);
            Control control = this.instance as Control;
            if (control != null)
            {
                control.Dock = DockStyle.Fill;
                this.Controls.Add(control);
            }
            this.AttachInterfaces();
            this.CreateSink();
        }

        private static Type FindClass(Guid clsid)
        {
            lock (classes)
            {
                Type found;
                if (classes.TryGetValue(clsid, out found))
                {
                    return found;
                }
                List<Assembly> assemblies = new List<Assembly>(AppDomain.CurrentDomain.GetAssemblies());
                assemblies.Remove(typeof(AxHost).Assembly);
                assemblies.Insert(0, typeof(AxHost).Assembly);
                foreach (Assembly assembly in assemblies)
                {
                    Type[] types;
                    try
                    {
                        types = assembly.GetTypes();
                    }
                    catch (ReflectionTypeLoadException ex)
                    {
                        types = ex.Types;
                    }
                    foreach (Type type in types)
                    {
                        if (type != null && type.IsClass && !type.IsAbstract && !type.IsImport
                            && Attribute.IsDefined(type, typeof(System.Runtime.InteropServices.GuidAttribute), false)
                            && type.GUID == clsid)
                        {
                            classes[clsid] = type;
                            return type;
                        }
                    }
                }
                return null;
            }
        }
    }
}
