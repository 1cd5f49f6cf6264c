/*
 * Turns the COM OCXEvents source interface into the .NET GotFocus and LostFocus events. Adding a
 * handler locks the provider and runs Init on first use to find the connection point. It then
 * advises a new sink helper carrying that delegate and keeps the helper in the list. Removing a
 * handler finds the first helper with an equal delegate and unadvises it by its cookie. Once the
 * list would be empty it releases the connection point, so a later add starts over from Init. All
 * list and connection point changes happen under Monitor on this instance.
 */
using System;
using System.Threading;
using System.Collections;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Microsoft.Office.Interop.Word
{
    /// <summary> 
    /// Declaration of the EventProvider Object. You'll use this object to
    /// manage and fire events.
    /// </summary>

    internal sealed partial class OCXEvents_EventProvider : OCXEvents_Event, IDisposable
    {
        #region Private Functions

        /// <summary>
        /// Set once by the constructor; Init queries it each time the connection point has been
        /// released.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null before the first add and after the last handler is removed; add uses that null as
        /// the signal to call Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // The GUID of the OCXEvents interface selects which connection point the container
            // returns.
            Guid tempGuid = typeof(OCXEvents).GUID;
            m_ConnectionPointContainer.FindConnectionPoint(ref tempGuid, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        #endregion

        #region Public Functions

        /// <summary>
        /// Event Handler
        /// </summary>

        public event OCXEvents_GotFocusEventHandler GotFocus
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    OCXEvents_SinkHelper aSinkHelper = new OCXEvents_SinkHelper();
                    int iCookie = 0;
                    // Each add advises its own helper, so adding the same delegate twice makes two
                    // connections, and one remove undoes only one of them.
                    m_ConnectionPoint.Advise(aSinkHelper, out iCookie);
                    // The cookie is kept on the helper because Unadvise needs it on removal.
                    aSinkHelper.m_dwCookie = iCookie;
                    aSinkHelper.m_GotFocusDelegate = value;
                    m_aEventSinkHelpers.Add(aSinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);
                try
                {
                    // Null when nothing has been added or after the last removal, in which case
                    // remove does nothing.
                    if (null != m_aEventSinkHelpers)
                    {
                        int limit = m_aEventSinkHelpers.Count;
                        for (int i = 0; i < limit; i++)
                        {
                            OCXEvents_SinkHelper aSinkHelper = (OCXEvents_SinkHelper)m_aEventSinkHelpers[i];
                            // The null test skips helpers registered for LostFocus, which share
                            // this list.
                            if ((null != aSinkHelper.m_GotFocusDelegate) && (aSinkHelper.m_GotFocusDelegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);
                                // limit is the count before RemoveAt and covers helpers of both
                                // events: with one GotFocus and one LostFocus helper, limit is 2
                                // and the connection stays; removing the remaining one then sees
                                // limit 1 and releases it.
                                if (limit <= 1)
                                {
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Stopping here also avoids reading past the shortened list, since
                                // limit was not reduced after RemoveAt.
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
        }

        /// <summary>
        /// Event Handler
        /// </summary>

        public event OCXEvents_LostFocusEventHandler LostFocus
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    OCXEvents_SinkHelper aSinkHelper = new OCXEvents_SinkHelper();
                    int iCookie = 0;
                    m_ConnectionPoint.Advise(aSinkHelper, out iCookie);
                    aSinkHelper.m_dwCookie = iCookie;
                    aSinkHelper.m_LostFocusDelegate = value;
                    m_aEventSinkHelpers.Add(aSinkHelper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (null != m_aEventSinkHelpers)
                    {
                        int limit = m_aEventSinkHelpers.Count;
                        for (int i = 0; i < limit; i++)
                        {
                            OCXEvents_SinkHelper aSinkHelper = (OCXEvents_SinkHelper)m_aEventSinkHelpers[i];
                            // Mirrors the GotFocus remove, matching only helpers whose LostFocus
                            // delegate is set.
                            if ((null != aSinkHelper.m_LostFocusDelegate) && (aSinkHelper.m_LostFocusDelegate.Equals(value)))
                            {
                                m_aEventSinkHelpers.RemoveAt(i);
                                m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);
                                if (limit <= 1)
                                {
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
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
        }

        /// <summary>
        /// Constructor
        /// </summary>

        public OCXEvents_EventProvider(Object pObject)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)pObject;
        }

        public void Dispose()
        {
            Finalize();
            // GC.SuppressFinalize keeps the runtime from running the finalizer again after this
            // explicit call.
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
