// Stand-in for Word's side of the events (there is no COM and no Word here): a plain managed
// connection-point container. It keeps one connection point per event interface ID asked for,
// stores the sinks advised there under their cookies, and Raise calls an event method on them.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices.ComTypes;

namespace Stubs.Office.Word
{
    public sealed class EventSource : IConnectionPointContainer
    {
        private readonly Dictionary<Guid, Point> points = new Dictionary<Guid, Point>();

        /// <summary>Sinks advised on all connection points now.</summary>
        public int SinkCount
        {
            get { return points.Values.Sum(p => p.Sinks.Count); }
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            Point point;
            if (!points.TryGetValue(riid, out point)) points[riid] = point = new Point(this, riid);
            ppCP = point;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Calls the method named eventName on each sink whose point's event interface declares
        /// it, in the order they were advised. Returns args, with what handlers set through ref
        /// parameters (a Cancel flag, for example).
        /// </summary>
        public object[] Raise(string eventName, params object[] args)
        {
            foreach (Point point in points.Values)
            {
                foreach (object sink in point.Sinks.Values.ToList())
                {
                    Type events = sink.GetType().GetInterfaces().FirstOrDefault(i => i.GUID == point.Iid);
                    MethodInfo method = events == null ? null : events.GetMethod(eventName);
                    if (method != null) method.Invoke(sink, args);
                }
            }
            return args;
        }

        private sealed class Point : IConnectionPoint
        {
            internal readonly SortedDictionary<int, object> Sinks = new SortedDictionary<int, object>();
            internal readonly Guid Iid;
            private readonly EventSource container;
            private int lastCookie;

            internal Point(EventSource container, Guid iid)
            {
                this.container = container;
                Iid = iid;
            }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++lastCookie;
                Sinks.Add(pdwCookie, pUnkSink);
            }

            public void Unadvise(int dwCookie)
            {
                Sinks.Remove(dwCookie);
            }

            public void GetConnectionInterface(out Guid pIID)
            {
                pIID = Iid;
            }

            public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
            {
                ppCPC = container;
            }

            public void EnumConnections(out IEnumConnections ppEnum)
            {
                throw new NotImplementedException();
            }
        }
    }
}
