/*
 * Receives OCXEvents focus calls from a connection point and forwards each to its stored delegate,
 * doing nothing when that delegate is null.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Custom Event Helper: the sink the OCXEvents provider advises, one per handler.
    /// </summary>

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]

    public sealed class OCXEvents_SinkHelper : OCXEvents
    {
        public OCXEvents_GotFocusEventHandler m_GotFocusDelegate;
        public OCXEvents_LostFocusEventHandler m_LostFocusDelegate;

        /// <summary>
        /// Starts at 0; EventSource.Advise issues cookies from 1, so 0 matches no advised sink.
        /// </summary>
        public int m_dwCookie;

        internal OCXEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }

        public void GotFocus() { if (m_GotFocusDelegate != null) m_GotFocusDelegate(); }
        public void LostFocus() { if (m_LostFocusDelegate != null) m_LostFocusDelegate(); }
    }
}
