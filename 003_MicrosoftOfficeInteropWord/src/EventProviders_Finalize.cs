/*
 * Adds a teardown method to each of the five event providers. Each works on the same connection
 * point and sink list fields that the provider's add and remove methods use, under the same lock.
 * DocumentEvents_EventProvider's Dispose finds this method by the name Finalize through reflection
 * and then suppresses the runtime finalizer, so the method's name and its private instance binding
 * have to stay as they are.
 */
namespace Microsoft.Office.Interop.Word
{
    using System.Runtime.InteropServices;

    // The cleanup each provider's Dispose runs: every sink still advised is unadvised, and the
    // connection point is released and dropped with the sink list, so the next add calls Init
    // again. A connection point that is no COM object (a managed source) has nothing to release.

    internal sealed partial class ApplicationEvents_EventProvider
    {
        private void Finalize()
        {
            // Locking on the provider, as add and remove do, keeps a handler from being added or
            // removed while the sink list is walked.
            lock (this)
            {
                // A null connection point means Init never ran or the sinks were already released.
                // A second Dispose, or one after the last remove, returns here.
                if (m_ConnectionPoint == null) return;
                // The list is not changed inside the loop, so the enumeration stays valid. If an
                // Unadvise throws, the loop stops and the fields below keep their values.
                foreach (ApplicationEvents_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                if (Marshal.IsComObject(m_ConnectionPoint)) Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }

    internal sealed partial class ApplicationEvents2_EventProvider
    {
        private void Finalize()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null) return;
                foreach (ApplicationEvents2_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                if (Marshal.IsComObject(m_ConnectionPoint)) Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }

    internal sealed partial class DocumentEvents_EventProvider
    {
        /// <summary>
        /// For this provider, a missing or renamed method would make GetMethod in Dispose return
        /// null, and the Invoke call would then throw NullReferenceException.
        /// </summary>
        private void Finalize()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null) return;
                foreach (DocumentEvents_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                if (Marshal.IsComObject(m_ConnectionPoint)) Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }

    internal sealed partial class DocumentEvents2_EventProvider
    {
        private void Finalize()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null) return;
                foreach (DocumentEvents2_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                if (Marshal.IsComObject(m_ConnectionPoint)) Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }

    internal sealed partial class OCXEvents_EventProvider
    {
        private void Finalize()
        {
            lock (this)
            {
                if (m_ConnectionPoint == null) return;
                foreach (OCXEvents_SinkHelper sink in m_aEventSinkHelpers) m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                if (Marshal.IsComObject(m_ConnectionPoint)) Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }
}
