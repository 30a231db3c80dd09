// Stands in for System.Windows.Forms.AxHost, the ActiveX host that the decompiled wrappers in
// AxOfficeControlLIB and AxVIEWGWDLib derive from. Mono can't host ActiveX, so this base
// creates the managed stand-in class whose Guid is the wrapper's CLSID (or whose ProgId is the name it gives) (the way CreateObject finds a
// class by ProgId), shows it inside the host when it is a control, and hands events from it to the
// wrapper's sink through ConnectionPointCookie.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxHostStub
{
    /// <summary>What a stand-in control offers so that ConnectionPointCookie can join a sink to it.</summary>
    public interface IConnectionPointStandIn
    {
        void Advise(object sink);
        void Unadvise(object sink);
    }

    public abstract class AxHost : Control, ISupportInitialize
    {
        public enum ActiveXInvokeKind { MethodInvoke, PropertyGet, PropertySet }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base("The stand-in control for " + name + " (" + kind + ") is not there.") { }
        }

        protected delegate void AboutBoxDelegate();

        public class ConnectionPointCookie
        {
            private readonly IConnectionPointStandIn source;
            private object sink;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                this.source = source as IConnectionPointStandIn;
                if (this.source == null || !eventInterface.IsInstanceOfType(sink))
                    throw new ArgumentException("no connection point for " + eventInterface.Name);
                this.sink = sink;
                this.source.Advise(sink);
            }

            public void Disconnect()
            {
                if (sink != null) source.Unadvise(sink);
                sink = null;
            }
        }

        private static readonly Dictionary<string, Type> found = new Dictionary<string, Type>();
        private object ocx;
        private AboutBoxDelegate aboutBox;

        /// <summary>clsid is the control's CLSID, or its ProgId where the interop names none.</summary>
        protected AxHost(string clsid)
        {
            ocx = Activator.CreateInstance(FindStandIn(clsid));
            Control shown = ocx as Control;
            if (shown != null)
            {
                shown.Dock = DockStyle.Fill;
                Controls.Add(shown);
            }
            AttachInterfaces();
            CreateSink();
        }

        /// <summary>A concrete managed class (not a COM import) whose Guid attribute is clsid (or whose ProgId
        /// attribute or full name is it), in a loaded assembly or in one of the DLLs beside the program.</summary>
        private static Type FindStandIn(string clsid)
        {
            Guid g;
            if (Guid.TryParse(clsid, out g)) clsid = g.ToString();
            lock (found)
            {
                Type t;
                if (found.TryGetValue(clsid, out t)) return t;
                foreach (Assembly a in AppDomain.CurrentDomain.GetAssemblies())
                    if ((t = Search(a, clsid)) != null) return found[clsid] = t;
                foreach (string dll in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll"))
                {
                    Assembly a;
                    try { a = Assembly.LoadFrom(dll); } catch (Exception) { continue; }
                    if ((t = Search(a, clsid)) != null) return found[clsid] = t;
                }
            }
            throw new COMException("No stand-in class for " + clsid, unchecked((int)0x80040154));
        }

        private static Type Search(Assembly a, string clsid)
        {
            if (a.IsDynamic || a.GlobalAssemblyCache) return null;
            Type[] types;
            try { types = a.GetTypes(); }
            catch (ReflectionTypeLoadException ex) { types = ex.Types; }
            catch (Exception) { return null; }
            foreach (Type t in types)
            {
                if (t == null || !t.IsClass || t.IsAbstract || t.IsImport) continue;
                GuidAttribute g = (GuidAttribute)Attribute.GetCustomAttribute(t, typeof(GuidAttribute), false);
                ProgIdAttribute p = (ProgIdAttribute)Attribute.GetCustomAttribute(t, typeof(ProgIdAttribute), false);
                Guid id;
                if ((g != null && Guid.TryParse(g.Value, out id) && id.ToString() == clsid)
                    || (p != null && string.Equals(p.Value, clsid, StringComparison.OrdinalIgnoreCase))
                    || t.FullName == clsid) return t;
            }
            return null;
        }

        protected virtual void AttachInterfaces() { }
        protected virtual void CreateSink() { }
        protected virtual void DetachSink() { }

        protected object GetOcx() { return ocx; }
        protected bool PropsValid() { return ocx != null; }
        protected void SetAboutBoxDelegate(AboutBoxDelegate d) { aboutBox = d; }

        /// <summary>Saved state of the real control; kept as given, the stand-in has none of its own.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        public void BeginInit() { }
        public void EndInit() { }

        protected static uint GetOleColorFromColor(Color color) { return (uint)ColorTranslator.ToOle(color); }
        protected static Color GetColorFromOleColor(uint color) { return ColorTranslator.FromOle((int)color); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) DetachSink();
            base.Dispose(disposing);
        }
    }
}
