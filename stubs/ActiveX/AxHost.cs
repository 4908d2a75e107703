// Stand-in for System.Windows.Forms.AxHost, the ActiveX host: Mono's own AxHost can neither create
// a control by class id nor make a window. This one creates the managed control that carries the
// class id as its Guid, hosts it as a docked child and gives the members that AxMList calls.
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace System.Windows.Forms
{
    public abstract class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object instance;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        public delegate void AboutBoxDelegate();

        public enum ActiveXInvokeKind { MethodInvoke, PropertyGet, PropertySet }

        [AttributeUsage(AttributeTargets.Class)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid) { Value = clsid; }
            public string Value { get; }
        }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base("The ActiveX control is not attached: " + kind + " of " + name + " is not possible.") { }
        }

        /// <summary>Saved control state; the designer's resources may hold none.</summary>
        [Serializable]
        public class State
        {
        }

        /// <summary>
        /// Here this is a plain property: a state set on it is kept but never applied to the
        /// control, unlike the real AxHost, which loads the control's saved state from it.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public State OcxState { get; set; }

        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public new virtual bool Enabled
        {
            get { return base.Enabled; }
            set { base.Enabled = value; }
        }

        /// <summary>
        /// The delegate is dropped, so no About box can be shown through the host, unlike the real
        /// AxHost, which keeps it to show the control's About box.
        /// </summary>
        protected void SetAboutBoxDelegate(AboutBoxDelegate d) { }

        public void BeginInit() { }

        public void EndInit() { CreateInstance(); }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            CreateInstance();
        }

        /// <summary>
        /// Creates the control for the class id once, docks it as a child, then lets the wrapper
        /// take its interfaces and connect its event sink, as a real host does.
        /// </summary>
        private void CreateInstance()
        {
            if (instance != null) return;
            foreach (Type t in Assembly.GetExecutingAssembly().GetTypes())
            {
                GuidAttribute g = (GuidAttribute)Attribute.GetCustomAttribute(t, typeof(GuidAttribute));
                if (g != null && new Guid(g.Value) == clsid && typeof(Control).IsAssignableFrom(t))
                {
                    Control c = (Control)Activator.CreateInstance(t);
                    c.Dock = DockStyle.Fill;
                    Controls.Add(c);
                    instance = c;
                    AttachInterfaces();
                    CreateSink();
                    return;
                }
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && instance != null)
            {
                DetachSink();
                instance = null;
            }
            base.Dispose(disposing);
        }

        protected virtual void AttachInterfaces() { }
        protected virtual void CreateSink() { }
        protected virtual void DetachSink() { }

        public object GetOcx() { return instance; }

        protected bool PropsValid() { return instance != null; }

        protected static Color GetColorFromOleColor(uint color)
        {
            return ColorTranslator.FromOle((int)color);
        }

        protected static uint GetOleColorFromColor(Color color)
        {
            return (uint)ColorTranslator.ToOle(color);
        }

        /// <summary>
        /// This accepts only this stub's FontDisp and throws InvalidCastException for any other
        /// font object, whereas the real AxHost reads any OLE font.
        /// </summary>
        protected static Font GetFontFromIFont(object font)
        {
            return font == null ? null : ((FontDisp)font).Font;
        }

        protected static object GetIFontFromFont(Font font)
        {
            // This returns a managed wrapper, not an OLE font object as the real AxHost does.
            return font == null ? null : new FontDisp(font);
        }

        /// <summary>A font handed to the control as stdole.IFontDisp.</summary>
        internal sealed class FontDisp : stdole.IFontDisp
        {
            internal FontDisp(Font font) { Font = font; }
            internal Font Font { get; private set; }

            private void Set(FontStyle style, bool on)
            {
                Font = new Font(Font, on ? Font.Style | style : Font.Style & ~style);
            }

            public string Name { get { return Font.Name; } set { Font = new Font(value, Font.Size, Font.Style); } }
            public decimal Size { get { return (decimal)Font.SizeInPoints; } set { Font = new Font(Font.FontFamily, (float)value, Font.Style); } }
            public bool Bold { get { return Font.Bold; } set { Set(FontStyle.Bold, value); } }
            public bool Italic { get { return Font.Italic; } set { Set(FontStyle.Italic, value); } }
            public bool Underline { get { return Font.Underline; } set { Set(FontStyle.Underline, value); } }
            public bool Strikethrough { get { return Font.Strikeout; } set { Set(FontStyle.Strikeout, value); } }
            public short Weight { get { return (short)(Font.Bold ? 700 : 400); } set { Set(FontStyle.Bold, value >= 600); } }
            public short Charset { get { return Font.GdiCharSet; } set { Font = new Font(Font.Name, Font.Size, Font.Style, GraphicsUnit.Point, (byte)value); } }
        }

        /// <summary>Advises a sink on the source's connection point for the event interface.</summary>
        public class ConnectionPointCookie
        {
            private IConnectionPoint connectionPoint;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                Guid iid = eventInterface.GUID;
                ((IConnectionPointContainer)source).FindConnectionPoint(ref iid, out connectionPoint);
                connectionPoint.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                if (connectionPoint == null) return;
                connectionPoint.Unadvise(cookie);
                connectionPoint = null;
            }
        }
    }
}
