// Stand-in for the COM connection points an ActiveX control offers its host: plain lists of advised sinks.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

namespace AxHostStandIn
{
    /// <summary>
    /// Base of the stand-in controls: offers one connection point per event interface named in the constructor;
    /// AxHost.ConnectionPointCookie advises the wrapper's sink there and Sinks&lt;T&gt;() hands the sinks to raise on.
    /// </summary>
    public class StandInControl : Control, IConnectionPointContainer
    {
        private readonly Dictionary<Guid, ConnectionPoint> points = new Dictionary<Guid, ConnectionPoint>();

        public StandInControl(params Type[] eventInterfaces)
        {
            foreach (Type eventInterface in eventInterfaces)
                points[eventInterface.GUID] = new ConnectionPoint(this, eventInterface.GUID);
        }

        /// <summary>The sinks advised on the connection point of event interface T, in the order they came.</summary>
        protected IEnumerable<T> Sinks<T>() where T : class
        {
            ConnectionPoint point;
            if (!points.TryGetValue(typeof(T).GUID, out point))
                yield break;
            foreach (object sink in new List<object>(point.Sinks.Values))
            {
                T typed = sink as T;
                if (typed != null)
                    yield return typed;
            }
        }

        /// <summary>The mouse buttons as an ActiveX event gives them: 1 left, 2 right, 4 middle.</summary>
        protected static short Button(MouseButtons buttons)
        {
            return (short)(((buttons & MouseButtons.Left) != 0 ? 1 : 0) | ((buttons & MouseButtons.Right) != 0 ? 2 : 0) | ((buttons & MouseButtons.Middle) != 0 ? 4 : 0));
        }

        /// <summary>The modifier keys held, as an ActiveX event gives them: 1 shift, 2 control, 4 alt.</summary>
        protected static short Shift()
        {
            Keys keys = ModifierKeys;
            return (short)(((keys & Keys.Shift) != 0 ? 1 : 0) | ((keys & Keys.Control) != 0 ? 2 : 0) | ((keys & Keys.Alt) != 0 ? 4 : 0));
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ConnectionPoint point;
            points.TryGetValue(riid, out point);
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotSupportedException();
        }

        private sealed class ConnectionPoint : IConnectionPoint
        {
            private readonly IConnectionPointContainer owner;
            private readonly Guid iid;
            private int next;
            internal readonly SortedDictionary<int, object> Sinks = new SortedDictionary<int, object>();

            internal ConnectionPoint(IConnectionPointContainer owner, Guid iid)
            {
                this.owner = owner;
                this.iid = iid;
            }

            public void GetConnectionInterface(out Guid pIID)
            {
                pIID = iid;
            }

            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
            {
                ppCPC = owner;
            }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++next;
                Sinks[pdwCookie] = pUnkSink;
            }

            public void Unadvise(int dwCookie)
            {
                Sinks.Remove(dwCookie);
            }

            public void EnumConnections(out IEnumConnections ppEnum)
            {
                throw new NotSupportedException();
            }
        }
    }
}
