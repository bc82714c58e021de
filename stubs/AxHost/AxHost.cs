// Stand-in for System.Windows.Forms.AxHost (ActiveX hosting, absent under Mono): hosts the plain stand-in control for a wrapper's clsid.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace AxHostStandIn
{
    /// <summary>
    /// Base class of the ActiveX wrappers. When the wrapper ends its initialization, gets its handle or asks for
    /// its ocx, the host creates the stand-in control whose class carries [Guid(clsid)], docks it as a child if it
    /// is a Control, and calls AttachInterfaces, CreateSink and OnInPlaceActive as AxHost does.
    /// </summary>
    [ToolboxItem(false)]
    public abstract class AxHost : Control, ISupportInitialize
    {
        private static readonly Dictionary<Guid, Type> standIns = new Dictionary<Guid, Type>();
        private readonly Guid clsid;
        private object instance;
        private bool creating;

        protected AxHost(string clsid) : this(clsid, 0)
        {
        }

        protected AxHost(string clsid, int flags)
        {
            this.clsid = new Guid(clsid);
        }

        /// <summary>The designer's persisted control state; kept as given, a blank one included.</summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual new bool Enabled
        {
            get { return base.Enabled; }
            set { base.Enabled = value; }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            CreateOcx();
        }

        public object GetOcx()
        {
            CreateOcx();
            return instance;
        }

        protected bool PropsValid()
        {
            return instance != null;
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

        protected virtual void OnInPlaceActive()
        {
        }

        protected override Size DefaultSize
        {
            get { return new Size(75, 23); }
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            CreateOcx();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && instance != null)
            {
                DetachSink();
                IDisposable disposable = instance as IDisposable;
                instance = null;
                if (disposable != null)
                    disposable.Dispose();
            }
            base.Dispose(disposing);
        }

        private void CreateOcx()
        {
            if (instance != null || creating || IsDisposed)
                return;
            creating = true;
            try
            {
                // AxHost creates the COM class registered for the clsid; this builds the managed
                // class found with a matching [Guid] instead, so no ActiveX control or
                // registration is used. A clsid with no such class throws as an unregistered one
                // would.
                Type type = FindStandIn(clsid);
                if (type == null)
                    throw new COMException("Class not registered: {" + clsid + "}", unchecked((int)0x80040154));
                instance = Activator.CreateInstance(type);
                Control control = instance as Control;
                if (control != null)
                {
                    control.Dock = DockStyle.Fill;
                    Controls.Add(control);
                }
                AttachInterfaces();
                CreateSink();
                OnInPlaceActive();
            }
            finally
            {
                creating = false;
            }
        }

        /// <summary>
        /// The public, non-ComImport class with a public parameterless constructor carrying [Guid(clsid)], looked
        /// for in the loaded assemblies, then in the *.dll files beside this assembly (where it was loaded from, also when
        /// a test runner runs a shadow copy).
        /// </summary>
        private static Type FindStandIn(Guid clsid)
        {
            lock (standIns)
            {
                Type found;
                if (standIns.TryGetValue(clsid, out found))
                    return found;
                HashSet<string> seen = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
                {
                    seen.Add(assembly.GetName().Name);
                    found = found ?? FindIn(assembly, clsid);
                }
                string folder = Path.GetDirectoryName(new Uri(typeof(AxHost).Assembly.CodeBase).LocalPath);
                if (found == null && Directory.Exists(folder))
                {
                    foreach (string file in Directory.GetFiles(folder, "*.dll"))
                    {
                        try
                        {
                            AssemblyName name = AssemblyName.GetAssemblyName(file);
                            if (seen.Add(name.Name))
                                found = FindIn(Assembly.LoadFrom(file), clsid);
                        }
                        catch (BadImageFormatException)
                        {
                        }
                        catch (FileLoadException)
                        {
                        }
                        if (found != null)
                            break;
                    }
                }
                if (found != null)
                    standIns[clsid] = found;
                return found;
            }
        }

        private static Type FindIn(Assembly assembly, Guid clsid)
        {
            if (assembly.IsDynamic || assembly.GlobalAssemblyCache)
                return null;
            Type[] types;
            try
            {
                types = assembly.GetExportedTypes();
            }
            catch (Exception)
            {
                return null;
            }
            foreach (Type type in types)
            {
                if (!type.IsClass || type.IsAbstract || type.IsImport || type.GetConstructor(Type.EmptyTypes) == null)
                    continue;
                GuidAttribute guid = (GuidAttribute)Attribute.GetCustomAttribute(type, typeof(GuidAttribute), false);
                if (guid != null && new Guid(guid.Value) == clsid)
                    return type;
            }
            return null;
        }

        // Conversions AxHost offers its wrappers.
        protected static Color GetColorFromOleColor(uint color)
        {
            return ColorTranslator.FromOle(unchecked((int)color));
        }

        protected static uint GetOleColorFromColor(Color color)
        {
            return unchecked((uint)ColorTranslator.ToOle(color));
        }

        protected static object GetIFontFromFont(Font font)
        {
            // Gives a managed OleFont, not the COM font object AxHost creates.
            return font == null ? null : new OleFont(font);
        }

        protected static Font GetFontFromIFont(object font)
        {
            // Only an OleFont from GetIFontFromFont converts back to a font. Any other font object
            // gives null here, where AxHost reads any OLE font.
            OleFont oleFont = font as OleFont;
            return oleFont == null ? null : oleFont.ToFont();
        }

        protected static object GetIPictureFromPicture(Image image)
        {
            return image == null ? null : new OlePicture(image);
        }

        protected static Image GetPictureFromIPicture(object picture)
        {
            // Likewise, only an OlePicture from GetIPictureFromPicture converts back to an image,
            // and any other picture object gives null.
            OlePicture olePicture = picture as OlePicture;
            return olePicture == null ? null : olePicture.Image;
        }

        /// <summary>Connects a wrapper's event sink to the stand-in's connection point for the event interface.</summary>
        public class ConnectionPointCookie
        {
            private IConnectionPoint connectionPoint;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                IConnectionPointContainer container = source as IConnectionPointContainer;
                if (container == null)
                    throw new InvalidCastException("The control offers no connection points.");
                Guid iid = eventInterface.GUID;
                container.FindConnectionPoint(ref iid, out connectionPoint);
                if (connectionPoint == null)
                    throw new ArgumentException("The control has no connection point for " + eventInterface.Name + ".");
                connectionPoint.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                if (connectionPoint != null)
                {
                    connectionPoint.Unadvise(cookie);
                    connectionPoint = null;
                }
            }
        }
    }
}
