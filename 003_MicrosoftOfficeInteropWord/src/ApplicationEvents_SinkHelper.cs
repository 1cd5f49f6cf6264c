/*
 * Sink object handed to a COM connection point for ApplicationEvents, holding the cookie that
 * identifies its connection.
 */
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// Custom Event Helper.
    /// </summary>

    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]

	public sealed class ApplicationEvents_SinkHelper : ApplicationEvents
    {
        /// <summary>
        /// Cookie from Advise, needed later to Unadvise.
        /// </summary>
        public int m_dwCookie;

        internal ApplicationEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }
    }
}
