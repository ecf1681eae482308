// Stand-in for System.Windows.Forms.AxHost, the base class of generated ActiveX wrappers (AxImp output).
// Under Mono AxHost.CreateHandle throws and there is no COM, so this host instead creates the managed control
// whose [Guid] equals the wrapper's CLSID, shows it as its only child (docked Fill), and connects the wrapper's
// event sink to it through AxHosting.IConnectionPointContainer.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace AxHosting
{
    /// <summary>What a control stand-in offers so that a wrapper's event sink can connect to it.</summary>
    public interface IConnectionPointContainer
    {
        void Advise(object sink, Type eventInterface);
        void Unadvise(object sink);
    }

    public class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;
        private AboutBoxDelegate aboutBox;

        protected AxHost(string clsid) { this.clsid = new Guid(clsid); }

        [AttributeUsage(AttributeTargets.Class, Inherited = false)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid) { Value = clsid; }
            public string Value { get; }
        }

        public enum ActiveXInvokeKind { MethodInvoke, PropertyGet, PropertySet }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base($"The ActiveX control is not created yet: {kind} of {name} is not possible.")
            { Name = name; Kind = kind; }
            public string Name { get; }
            public ActiveXInvokeKind Kind { get; }
        }

        public class ConnectionPointCookie
        {
            private IConnectionPointContainer source;
            private readonly object sink;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                this.source = source as IConnectionPointContainer
                    ?? throw new ArgumentException("The control offers no connection points.", nameof(source));
                this.sink = sink;
                this.source.Advise(sink, eventInterface);
            }

            public void Disconnect()
            {
                source?.Unadvise(sink);
                source = null;
            }
        }

        public delegate void AboutBoxDelegate();

        protected void SetAboutBoxDelegate(AboutBoxDelegate d) { aboutBox = d; }

        protected object GetOcx() { return ocx; }

        protected bool PropsValid() { return ocx != null; }
        public new virtual bool Enabled { get { return base.Enabled; } set { base.Enabled = value; } }

        protected virtual void AttachInterfaces() { }
        protected virtual void CreateSink() { }
        protected virtual void DetachSink() { }

        /// <summary>Kept for the designer code that sets it; the stand-in controls hold no persisted state.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        public void BeginInit() { }

        public void EndInit() { CreateOcx(); }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            CreateOcx();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null) DetachSink();
            base.Dispose(disposing);
        }

        /// <summary>Creates the control class whose Guid is the CLSID: from the loaded assemblies, else from the
        /// assemblies beside the program and beside the wrapper.</summary>
        private void CreateOcx()
        {
            if (ocx != null) return;
            Type type = FindControlType(AppDomain.CurrentDomain.GetAssemblies());
            if (type == null)
            {
                var folders = new[] { AppDomain.CurrentDomain.BaseDirectory, Path.GetDirectoryName(GetType().Assembly.Location) };
                type = FindControlType(folders.Distinct().SelectMany(f => Directory.GetFiles(f, "*.dll")).Select(LoadOrNull).Where(a => a != null));
            }
            // When neither the loaded assemblies nor the DLLs in those folders hold a control with
            // this Guid, the host stays empty and GetOcx keeps giving null, unlike the real
            // AxHost, which throws when the CLSID cannot be created.
            if (type == null) return;
            var control = (Control)Activator.CreateInstance(type);
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            ocx = control;
            AttachInterfaces();
            CreateSink();
        }

        private Type FindControlType(System.Collections.Generic.IEnumerable<Assembly> assemblies)
        {
            foreach (Assembly assembly in assemblies.Where(a => !a.GlobalAssemblyCache))
            {
                Type[] types;
                try { types = assembly.GetTypes(); }
                catch (ReflectionTypeLoadException e) { types = e.Types.Where(t => t != null).ToArray(); }
                catch (Exception) { continue; }
                foreach (Type t in types)
                    if (typeof(Control).IsAssignableFrom(t) && !t.IsAbstract && t.IsDefined(typeof(System.Runtime.InteropServices.GuidAttribute), false) && t.GUID == clsid)
                        return t;
            }
            return null;
        }

        private static Assembly LoadOrNull(string path)
        {
            try { return Assembly.LoadFrom(path); } catch (Exception) { return null; }
        }

        public static Color GetColorFromOleColor(uint color) { return ColorTranslator.FromOle(unchecked((int)color)); }

        public static uint GetOleColorFromColor(Color color) { return unchecked((uint)ColorTranslator.ToOle(color)); }

        /// <summary>
        /// Unlike the real AxHost, which turns an OLE IFont into a Font, this stub only passes on
        /// an object that already is a Font and gives null for anything else.
        /// </summary>
        public static Font GetFontFromIFont(object font) { return font as Font; }

        /// <summary>
        /// The real AxHost builds an OLE IFont from the Font; this stub hands back the same Font
        /// object.
        /// </summary>
        public static object GetIFontFromFont(Font font) { return font; }
    }
}
