/*
 * Receives DocumentEvents calls from a connection point and forwards each to its stored delegate;
 * a null delegate makes that call a no-op, so a sink may carry one handler.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Custom Event Helper: the sink the DocumentEvents provider advises, one per handler.
    /// </summary>

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]

    public sealed class DocumentEvents_SinkHelper : DocumentEvents
    {
        public DocumentEvents_NewEventHandler m_NewDelegate;
        public DocumentEvents_OpenEventHandler m_OpenDelegate;
        public DocumentEvents_CloseEventHandler m_CloseDelegate;

        /// <summary>
        /// EventSource.Advise issues cookies from 1 upward, so 0 is never a live cookie.
        /// </summary>
        public int m_dwCookie;

        internal DocumentEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }

        public void New() { if (m_NewDelegate != null) m_NewDelegate(); }
        public void Open() { if (m_OpenDelegate != null) m_OpenDelegate(); }
        public void Close() { if (m_CloseDelegate != null) m_CloseDelegate(); }
    }
}
