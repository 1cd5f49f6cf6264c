/*
 * Adapts a COM object to .NET events for the ApplicationEvents source interface through its
 * connection point. The constructor only stores the object as a connection point container. Init
 * later finds the connection point by that interface's GUID and starts an empty list of sink
 * helpers, so it must run before either is used.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Microsoft.Office.Interop.Word
{
    /// <summary> 
    /// Declaration of the EventProvider Object. You'll use this object to
    /// manage and fire events.
    /// </summary>

    internal sealed partial class ApplicationEvents_EventProvider : ApplicationEvents_Event, IDisposable
    {
        #region Private Functions

        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            Guid tempGuid = typeof(ApplicationEvents).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        #endregion

        #region Public Functions

        /// <summary>
        /// Constructor
        /// </summary>

        public ApplicationEvents_EventProvider(Object pObject)
        {
            // The cast throws InvalidCastException if the object does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = (IConnectionPointContainer)pObject;
        }

        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
