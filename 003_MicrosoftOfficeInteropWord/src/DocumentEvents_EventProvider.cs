/*
 * Connects .NET delegates to the COM connection point that a Word document object exposes for its
 * New, Open and Close events. Each add_ call creates a sink helper, registers it with the
 * connection point through Advise, and records the returned cookie together with the handler. Each
 * remove_ call finds the first helper holding an equal delegate, unregisters it with Unadvise, and
 * drops it from the list. The connection point is looked up lazily on the first add. It is
 * released when the last helper goes away, so a later add looks it up again. All of these steps
 * lock on the provider instance.
 */
using System;
using System.Security;
using System.Reflection;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
namespace Microsoft.Office.Interop.Word
{
    internal sealed partial class DocumentEvents_EventProvider : Microsoft.Office.Interop.Word.DocumentEvents_Event, System.IDisposable
    {
        public void add_New(Microsoft.Office.Interop.Word.DocumentEvents_NewEventHandler handler)
        {
            // Locking on this keeps the list, the connection point and the lazy Init consistent
            // across threads.
            lock (this)
            {
                // After the last handler is removed, the connection point is null again, so this
                // call repeats the lookup.
                if (this.m_ConnectionPoint == null) Init();
                
                // Every handler gets its own sink and its own Advise call. Adding the same
                // delegate twice creates two independent registrations.
                Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = new Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                // The cookie is the only way to unregister this sink later, so it stays with the
                // helper.
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_NewDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_New(Microsoft.Office.Interop.Word.DocumentEvents_NewEventHandler handler)
        {
            lock (this)
            {
                // This is null before any add and after the last remove, so removing a handler
                // that was never added does nothing.
                if (this.m_aEventSinkHelpers == null) return;
                int count = this.m_aEventSinkHelpers.Count;
                for (int x = 0; x < count; x++)
                {
                    // One list holds the sinks for all three events. Each sink has only one
                    // event's delegate set, so sinks for other events are skipped by the null
                    // check.
                    Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = ((Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper)this.m_aEventSinkHelpers[x]);
                    if ((eventSinkHelper.m_NewDelegate != null))
                    {
                        // Delegate equality compares target and method, so an equivalent delegate
                        // instance, not only the same one, matches.
                        if (eventSinkHelper.m_NewDelegate.Equals(handler))
                        {
                            // Only the first match is removed. For a handler added twice, the
                            // earlier registration goes first and the other stays.
                            this.m_aEventSinkHelpers.RemoveAt(x);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            // count was read before RemoveAt. A value of 1 means the sink just
                            // removed was the last one for any event.
                            if (count == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Clearing both fields returns the provider to its initial state,
                                // so the next add calls Init.
                                this.m_aEventSinkHelpers = null;
                            }
                            // The loop must stop here because the list has shrunk and count is
                            // stale.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as add_New, but the helper stores the handler in its Open slot.
        /// </summary>
        public void add_Open(Microsoft.Office.Interop.Word.DocumentEvents_OpenEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null) Init();
                
                Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = new Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_OpenDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_Open(Microsoft.Office.Interop.Word.DocumentEvents_OpenEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null) return;
                int count = this.m_aEventSinkHelpers.Count;
                for (int x = 0; x < count; x++)
                {
                    Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = ((Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper)this.m_aEventSinkHelpers[x]);
                    if ((eventSinkHelper.m_OpenDelegate != null))
                    {
                        if (eventSinkHelper.m_OpenDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(x);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern as add_New, using the Close slot.
        /// </summary>
        public void add_Close(Microsoft.Office.Interop.Word.DocumentEvents_CloseEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null) Init();
                
                Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = new Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(eventSinkHelper, out cookie);
                eventSinkHelper.m_dwCookie = cookie;
                eventSinkHelper.m_CloseDelegate = handler;
                this.m_aEventSinkHelpers.Add(eventSinkHelper);
            }
        }

        public void remove_Close(Microsoft.Office.Interop.Word.DocumentEvents_CloseEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers == null) return;
                int count = this.m_aEventSinkHelpers.Count;
                for (int x = 0; x < count; x++)
                {
                    Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper eventSinkHelper = ((Microsoft.Office.Interop.Word.DocumentEvents_SinkHelper)this.m_aEventSinkHelpers[x]);
                    if ((eventSinkHelper.m_CloseDelegate != null))
                    {
                        if (eventSinkHelper.m_CloseDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(x);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if (count == 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Set once by the constructor and kept for every later Init.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds the DocumentEvents_SinkHelper instances in the order they were added, and is null
        /// whenever the connection point is null.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            // The GUID of the DocumentEvents type identifies which outgoing interface the
            // container should return.
            Guid eventGuid = typeof(DocumentEvents).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref eventGuid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            // A fresh list is created each time the connection point is obtained, so stale helpers
            // never carry over.
            m_aEventSinkHelpers = new ArrayList();
        }

        public DocumentEvents_EventProvider(object container)
        {
            // The cast throws InvalidCastException if the object does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }

        public void Dispose()
        {
            // Looks up a non-public instance method named Finalize through reflection and invokes
            // it directly.
            this.GetType().GetMethod("Finalize", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(this, null);
            // Finalization was already run by hand above, so the GC is told not to run it again.
            System.GC.SuppressFinalize(this);
        }
    }
}
