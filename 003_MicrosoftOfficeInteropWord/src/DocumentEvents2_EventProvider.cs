/*
 * Connects .NET event handlers to a COM object's DocumentEvents2 connection point, so that each
 * add_ method subscribes one handler and each remove_ method unsubscribes one. The constructor
 * only stores the connection point container. The first add_ call runs Init, which looks up the
 * connection point for the DocumentEvents2 interface and creates the shared helper list. Every
 * add_ creates its own DocumentEvents2_SinkHelper, advises it on the connection point, and keeps
 * the helper with its cookie and its single delegate in that list. Every remove_ unadvises the
 * first helper holding an equal delegate for its event; once the last helper is gone, it releases
 * the connection point and clears both fields, so a later add_ starts over through Init.
 */
namespace Microsoft.Office.Interop.Word
{
    using System;
    using System.Collections;
    using System.Threading;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class DocumentEvents2_EventProvider : DocumentEvents2_Event, System.IDisposable
    {
        /// <summary>
        /// Resolves the connection point lazily. Callers run it only while holding the lock and
        /// only when m_ConnectionPoint is null. It replaces m_aEventSinkHelpers with an empty list,
        /// which loses nothing because every remove_ path clears the connection point and the list
        /// together.
        /// </summary>
        void Init()
        {
            IConnectionPoint pcp = null;
            // The GUID of the DocumentEvents2 interface type tells the container which outgoing
            // interface's connection point to return. FindConnectionPoint takes it by ref.
            Guid guid = typeof(DocumentEvents2).GUID;

            // FindConnectionPoint is declared with a void return in
            // System.Runtime.InteropServices.ComTypes, so a failing HRESULT surfaces as an
            // exception here. The calling add_ then stops before creating a helper, and
            // m_ConnectionPoint stays null.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out pcp);
            this.m_ConnectionPoint = pcp;
            // One sink helper per subscribed handler will be kept here, in the order the handlers
            // were added.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Subscribes a handler for the New event by giving it a dedicated sink helper with its own
        /// connection point cookie. Adding the same handler twice creates two helpers and two
        /// subscriptions, and each needs its own remove_New call.
        /// </summary>
        public void add_New(DocumentEvents2_NewEventHandler handler)
        {
            // Locking on this instance serializes every add_ and remove_ call, so two threads
            // never change Init's results, the list or the connection point field at once. Outside
            // code that locks the same instance shares this lock.
            Monitor.Enter(this);
            try
            {
                // A null connection point means either no handler was ever added or the last one
                // was removed, so the container is queried again.
                if (this.m_ConnectionPoint == null)
                {
                this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                // Advise registers the helper with the COM source and returns the cookie needed to
                // unregister it. If Advise throws, the helper never reaches the list, so the list
                // holds no entry without a subscription.
                this.m_ConnectionPoint.Advise(helper, out dw);
                // The cookie is kept on the helper because remove_ methods read it back from the
                // list entry to call Unadvise.
                helper.m_dwCookie = dw;
                // Only the New delegate field is assigned here, and remove_New finds this helper
                // by that field alone.
                helper.m_NewDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                // Releasing in finally keeps the monitor balanced even when Init or Advise throws.
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Unsubscribes one registration of the handler: the first helper in list order whose New
        /// delegate equals it. Delegate equality compares target and method, so a different
        /// delegate instance for the same method on the same object still matches. An unknown
        /// handler, or a call made before any add_, changes nothing.
        /// </summary>
        public void remove_New(DocumentEvents2_NewEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before the first add_ and after the last helper has been
                // removed, so there is nothing to search then.
                if (this.m_aEventSinkHelpers != null)
                {
                    // count is read before removal, so it includes the helper that may be removed
                    // below.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        // Helpers registered for other events have a null New delegate and are
                        // skipped by the first test.
                        if ((helper.m_NewDelegate != null) && (helper.m_NewDelegate.Equals(handler)))
                        {
                            // Removing at index i is only harmless because the loop always breaks
                            // right after, so the shifted entries are never visited.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // Unadvise uses the cookie returned by the matching Advise, so only
                            // this helper's subscription ends.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // A count above 1 means other helpers are still advised and need the
                            // connection point. Example: helpers for Open and Close give count 2;
                            // removing Open breaks here and leaves one helper in the list.
                            if (count > 1)
                            {
                                break;
                            }
                            // Reached only when the removed helper was the last one (count 1). The
                            // runtime callable wrapper for the connection point is released, and
                            // both fields are nulled so the next add_ runs Init again.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Follows the same steps as add_New, storing the handler in the helper's Open delegate
        /// field.
        /// </summary>
        public void add_Open(DocumentEvents2_OpenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                // Each handler gets its own Advise call, so the number of live COM subscriptions
                // equals the number of entries in the list.
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                // remove_Open finds this helper by the Open delegate field alone.
                helper.m_OpenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Matches only helpers whose Open delegate field equals the handler, so helpers added for
        /// other events are never removed here.
        /// </summary>
        public void remove_Open(DocumentEvents2_OpenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        // A null Open field marks a helper added through a different add_ method.
                        if ((helper.m_OpenDelegate != null) && (helper.m_OpenDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Continuing the Open and Close example: after Open is removed,
                            // removing Close sees count 1, skips this break and tears down the
                            // connection point.
                            if (count > 1)
                            {
                                break;
                            }
                            // After this release, the list and connection point are both null
                            // until the next add_ of any event.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the Close event. The lock is held across Advise,
        /// so other threads wait during that COM call.
        /// </summary>
        public void add_Close(DocumentEvents2_CloseEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                // remove_Close finds this helper by the Close delegate field alone.
                helper.m_CloseDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper, in list order, whose Close delegate equals the handler; a
        /// handler that was added twice keeps its second subscription.
        /// </summary>
        public void remove_Close(DocumentEvents2_CloseEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        // The null test skips helpers for other events before Equals is called.
                        if ((helper.m_CloseDelegate != null) && (helper.m_CloseDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Any other helper, of any event, keeps the connection point alive.
                            if (count > 1)
                            {
                                break;
                            }
                            // Reached only when the last helper was just unadvised, so no
                            // subscription still uses this wrapper.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New, storing the handler in the helper's Sync delegate
        /// field.
        /// </summary>
        public void add_Sync(DocumentEvents2_SyncEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                // The cookie from this call is the only handle remove_Sync has for ending the
                // subscription.
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_SyncDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose Sync delegate equals the handler, then frees the
        /// connection point if the list held only that helper.
        /// </summary>
        public void remove_Sync(DocumentEvents2_SyncEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_SyncDelegate != null) && (helper.m_SyncDelegate.Equals(handler)))
                        {
                            // Entry removal comes before Unadvise; if Unadvise throws, the helper
                            // is already gone from the list and the lock is still released in
                            // finally.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the XMLAfterInsert event.
        /// </summary>
        public void add_XMLAfterInsert(DocumentEvents2_XMLAfterInsertEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    // Init also runs here if the last helper of any event was removed earlier,
                    // because every remove_ shares the same list and connection point.
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_XMLAfterInsertDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose XMLAfterInsert delegate equals the handler, and tears
        /// down the connection point when it was the only helper.
        /// </summary>
        public void remove_XMLAfterInsert(DocumentEvents2_XMLAfterInsertEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_XMLAfterInsertDelegate != null) && (helper.m_XMLAfterInsertDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            // The stored cookie ties this call to the subscription made in
                            // add_XMLAfterInsert.
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the XMLBeforeDelete event.
        /// </summary>
        public void add_XMLBeforeDelete(DocumentEvents2_XMLBeforeDeleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A new helper is created on every call rather than reusing one, so each handler
                // has a separate cookie.
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_XMLBeforeDeleteDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose XMLBeforeDelete delegate equals the handler; with no
        /// match, the loop runs to count and nothing changes.
        /// </summary>
        public void remove_XMLBeforeDelete(DocumentEvents2_XMLBeforeDeleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        // The null test skips helpers that belong to other events.
                        if ((helper.m_XMLBeforeDeleteDelegate != null) && (helper.m_XMLBeforeDeleteDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlAfterAdd event.
        /// </summary>
        public void add_ContentControlAfterAdd(DocumentEvents2_ContentControlAfterAddEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                // remove_ContentControlAfterAdd finds this helper by this field alone.
                helper.m_ContentControlAfterAddDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlAfterAdd delegate equals the handler, and
        /// releases the connection point when no other helper remains.
        /// </summary>
        public void remove_ContentControlAfterAdd(DocumentEvents2_ContentControlAfterAddEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlAfterAddDelegate != null) && (helper.m_ContentControlAfterAddDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count still includes the removed helper, so a value of 1 means the
                            // list is now empty.
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlBeforeDelete event.
        /// </summary>
        public void add_ContentControlBeforeDelete(DocumentEvents2_ContentControlBeforeDeleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_ContentControlBeforeDeleteDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlBeforeDelete delegate equals the handler,
        /// keeping the connection point while any other helper remains.
        /// </summary>
        public void remove_ContentControlBeforeDelete(DocumentEvents2_ContentControlBeforeDeleteEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlBeforeDeleteDelegate != null) && (helper.m_ContentControlBeforeDeleteDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            // The same teardown as in every remove_ method, so whichever event
                            // loses its last handler closes the connection.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlOnExit event.
        /// </summary>
        public void add_ContentControlOnExit(DocumentEvents2_ContentControlOnExitEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                // Only this field is set, so this helper is invisible to every remove_ method
                // except remove_ContentControlOnExit.
                helper.m_ContentControlOnExitDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlOnExit delegate equals the handler; later
        /// duplicates stay subscribed.
        /// </summary>
        public void remove_ContentControlOnExit(DocumentEvents2_ContentControlOnExitEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlOnExitDelegate != null) && (helper.m_ContentControlOnExitDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlOnEnter event.
        /// </summary>
        public void add_ContentControlOnEnter(DocumentEvents2_ContentControlOnEnterEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_ContentControlOnEnterDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlOnEnter delegate equals the handler,
        /// tearing down the connection point if it was the last helper.
        /// </summary>
        public void remove_ContentControlOnEnter(DocumentEvents2_ContentControlOnEnterEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlOnEnterDelegate != null) && (helper.m_ContentControlOnEnterDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlBeforeStoreUpdate event.
        /// </summary>
        public void add_ContentControlBeforeStoreUpdate(DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_ContentControlBeforeStoreUpdateDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlBeforeStoreUpdate delegate equals the
        /// handler, with the same teardown rule based on count.
        /// </summary>
        public void remove_ContentControlBeforeStoreUpdate(DocumentEvents2_ContentControlBeforeStoreUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlBeforeStoreUpdateDelegate != null) && (helper.m_ContentControlBeforeStoreUpdateDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the ContentControlBeforeContentUpdate event.
        /// </summary>
        public void add_ContentControlBeforeContentUpdate(DocumentEvents2_ContentControlBeforeContentUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_ContentControlBeforeContentUpdateDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose ContentControlBeforeContentUpdate delegate equals the
        /// handler, with the same teardown rule based on count.
        /// </summary>
        public void remove_ContentControlBeforeContentUpdate(DocumentEvents2_ContentControlBeforeContentUpdateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_ContentControlBeforeContentUpdateDelegate != null) && (helper.m_ContentControlBeforeContentUpdateDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_New for the BuildingBlockInsert event.
        /// </summary>
        public void add_BuildingBlockInsert(DocumentEvents2_BuildingBlockInsertEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                DocumentEvents2_SinkHelper helper = new DocumentEvents2_SinkHelper();
                int dw = 0;
                this.m_ConnectionPoint.Advise(helper, out dw);
                helper.m_dwCookie = dw;
                helper.m_BuildingBlockInsertDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose BuildingBlockInsert delegate equals the handler, with the
        /// same teardown rule based on count.
        /// </summary>
        public void remove_BuildingBlockInsert(DocumentEvents2_BuildingBlockInsertEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        DocumentEvents2_SinkHelper helper = (DocumentEvents2_SinkHelper)this.m_aEventSinkHelpers[i];
                        if ((helper.m_BuildingBlockInsertDelegate != null) && (helper.m_BuildingBlockInsertDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count > 1)
                            {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Stores the container only, so no COM call happens until the first add_. The cast throws
        /// InvalidCastException when the object does not implement IConnectionPointContainer; a
        /// null argument passes the cast and fails later, in Init.
        /// </summary>
        public DocumentEvents2_EventProvider(
            object connectionPointContainer
            )
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)
                                                connectionPointContainer;
        }

        /// <summary>
        /// Runs the class's Finalize logic directly and then suppresses the finalizer, so that
        /// logic does not run a second time when the object is collected.
        /// </summary>
        public void Dispose() 
        {
            Finalize();
            GC.SuppressFinalize(this);
        }


        /// <summary>
        /// Set once by the constructor and read only by Init to look up the connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one DocumentEvents2_SinkHelper for each successful add_, in subscription order. It
        /// is null before the first add_ and after the last helper is removed, and empty if Init
        /// ran but Advise then failed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add_ and again after the last helper is removed. Every add_ method
        /// tests it to decide whether to call Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
    }
}
