/*
 * Connects .NET handlers to a COM object's connection point for the ApplicationEvents2 outgoing
 * interface. Each subscribed handler is wrapped in its own ApplicationEvents2_SinkHelper,
 * registered through Advise, and kept in a list together with the cookie that Advise returns. The
 * connection point is looked up lazily from the container passed to the constructor on the first
 * add. It is released when the last sink of any kind is removed, and the next add then looks it up
 * again. Every add and remove locks on the provider instance, and each event's pair follows the
 * same pattern, differing only in which sink delegate field is set and compared.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Collections;

namespace Microsoft.Office.Interop.Word
{
	internal sealed partial class ApplicationEvents2_EventProvider : ApplicationEvents2_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor and never cleared; Init queries it each time the connection
		/// point has to be obtained again.
		/// </summary>
		private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

		/// <summary>
		/// Holds one sink helper per subscription, of any event kind, in subscription order. It is
		/// null before the first add and after the last remove, which is why the remove methods
		/// check it before looping.
		/// </summary>
		private global::System.Collections.ArrayList m_aEventSinkHelpers;

		/// <summary>
		/// The single connection point that every sink is advised on. Add methods treat null as the
		/// signal to call Init, and null is its state both before the first add and after the last
		/// remove.
		/// </summary>
		private global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Called only under the lock and only when the connection point is null. It fetches the
		/// connection point and then starts an empty sink list, so a fresh subscription cycle
		/// begins with no stale sinks.
		/// </summary>
		private void Init()
		{
			global::System.Runtime.InteropServices.ComTypes.IConnectionPoint aConnectionPoint = null;
			// The GUID attribute of the ApplicationEvents2 interface type is the interface ID the
			// container is asked for.
			System.Guid aEventGuid = typeof(ApplicationEvents2).GUID;
			// With the ComTypes declaration, a failing HRESULT surfaces as an exception here,
			// before the list is created. The connection point therefore stays null, and the next
			// add simply tries Init again.
			this.m_ConnectionPointContainer.FindConnectionPoint(ref aEventGuid, out aConnectionPoint);
			this.m_ConnectionPoint = aConnectionPoint;
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// A second add of the same handler creates a second sink with its own cookie. The handler
		/// is then called once per sink, and it takes two removes to detach it fully.
		/// </summary>
		public void add_Startup(ApplicationEvents2_StartupEventHandler handler)
		{
			lock (this)
			{
				// This is true on the very first subscription and again after a remove has
				// released the connection point.
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				// Advise registers the sink with the COM source and returns a cookie naming this
				// registration; Unadvise needs the same cookie later.
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				// Only the Startup field is set on this sink, and remove_Startup locates the sink
				// by this field alone.
				aSink.m_StartupDelegate = handler;
				// If Advise throws, this line is never reached, so the list only ever holds sinks
				// that were actually registered.
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// Walks the list in subscription order and removes only the first sink whose Startup
		/// delegate equals the handler. A handler that was never added, or a call made before any
		/// add, changes nothing.
		/// </summary>
		public void remove_Startup(ApplicationEvents2_StartupEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					// c is the count before removal, so c == 1 below means the sink just removed
					// was the last one of any kind. Example: with one Startup and one Quit sink, c
					// is 2, and removing Startup keeps the connection point alive for Quit.
					int c = this.m_aEventSinkHelpers.Count;
					// This guard keeps the do-while from indexing an empty list, which can occur
					// after sinks have been removed without the list being cleared.
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							// Delegate equality compares the target object and the method, so a
							// new delegate instance built from the same method on the same object
							// still matches.
							if (((aSink.m_StartupDelegate != null) 
										&& aSink.m_StartupDelegate.Equals(handler)))
							{
								// The sink leaves the list before Unadvise, so if Unadvise throws,
								// the sink is already gone from the list while the COM source may
								// still hold it.
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									// When the last sink is gone, this releases the runtime
									// wrapper's reference to the connection point. Both fields are
									// then cleared together, so the next add runs Init again.
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								// The loop stops after the first match, so any duplicate
								// subscriptions of the same handler stay registered.
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// Same pattern as add_Startup, except that the handler is stored in the Quit field, the
		/// only field remove_Quit searches.
		/// </summary>
		public void add_Quit(ApplicationEvents2_QuitEventHandler handler)
		{
			lock (this)
			{
				// The connection point is shared with every other event kind, so it is reused if
				// any sink of any kind is still registered.
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_QuitDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// Only sinks whose Quit field is set can match, so a Startup sink that holds the same
		/// delegate is never removed here.
		/// </summary>
		public void remove_Quit(ApplicationEvents2_QuitEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					// As in every remove method, this count covers sinks of all event kinds, not
					// just Quit sinks.
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_QuitDelegate != null) 
										&& aSink.m_QuitDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription follows the same steps: get the connection point if needed, advise a
		/// new sink, store the cookie and the handler, then record the sink.
		/// </summary>
		public void add_DocumentChange(ApplicationEvents2_DocumentChangeEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				// Each subscription receives its own cookie from Advise, even when it shares the
				// connection point with other sinks.
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_DocumentChangeDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first DocumentChange sink equal to the handler and frees the connection
		/// point if the list is emptied.
		/// </summary>
		public void remove_DocumentChange(ApplicationEvents2_DocumentChangeEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_DocumentChangeDelegate != null) 
										&& aSink.m_DocumentChangeDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								// Because c counts the list before RemoveAt, the list is now empty
								// exactly when this test is true.
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its DocumentOpen field set.
		/// </summary>
		public void add_DocumentOpen(ApplicationEvents2_DocumentOpenEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_DocumentOpenDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes one DocumentOpen subscription, matched by delegate equality; calling it
		/// with no subscriptions is a no-op.
		/// </summary>
		public void remove_DocumentOpen(ApplicationEvents2_DocumentOpenEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_DocumentOpenDelegate != null) 
										&& aSink.m_DocumentOpenDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its DocumentBeforeClose field set.
		/// </summary>
		public void add_DocumentBeforeClose(ApplicationEvents2_DocumentBeforeCloseEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_DocumentBeforeCloseDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first matching DocumentBeforeClose sink and unadvises its stored
		/// cookie.
		/// </summary>
		public void remove_DocumentBeforeClose(ApplicationEvents2_DocumentBeforeCloseEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_DocumentBeforeCloseDelegate != null) 
										&& aSink.m_DocumentBeforeCloseDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its DocumentBeforePrint field set.
		/// </summary>
		public void add_DocumentBeforePrint(ApplicationEvents2_DocumentBeforePrintEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_DocumentBeforePrintDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first matching DocumentBeforePrint sink; later duplicates of the same
		/// handler stay advised.
		/// </summary>
		public void remove_DocumentBeforePrint(ApplicationEvents2_DocumentBeforePrintEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_DocumentBeforePrintDelegate != null) 
										&& aSink.m_DocumentBeforePrintDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its DocumentBeforeSave field set.
		/// </summary>
		public void add_DocumentBeforeSave(ApplicationEvents2_DocumentBeforeSaveEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_DocumentBeforeSaveDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes one DocumentBeforeSave subscription and releases the shared connection
		/// point when it was the last sink of any kind.
		/// </summary>
		public void remove_DocumentBeforeSave(ApplicationEvents2_DocumentBeforeSaveEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_DocumentBeforeSaveDelegate != null) 
										&& aSink.m_DocumentBeforeSaveDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its NewDocument field set.
		/// </summary>
		public void add_NewDocument(ApplicationEvents2_NewDocumentEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_NewDocumentDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first NewDocument sink whose delegate equals the handler.
		/// </summary>
		public void remove_NewDocument(ApplicationEvents2_NewDocumentEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_NewDocumentDelegate != null) 
										&& aSink.m_NewDocumentDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its WindowActivate field set.
		/// </summary>
		public void add_WindowActivate(ApplicationEvents2_WindowActivateEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_WindowActivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes one WindowActivate subscription, searching from the oldest sink.
		/// </summary>
		public void remove_WindowActivate(ApplicationEvents2_WindowActivateEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_WindowActivateDelegate != null) 
										&& aSink.m_WindowActivateDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its WindowDeactivate field set.
		/// </summary>
		public void add_WindowDeactivate(ApplicationEvents2_WindowDeactivateEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_WindowDeactivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first matching WindowDeactivate sink and unadvises it with the cookie
		/// saved at add time.
		/// </summary>
		public void remove_WindowDeactivate(ApplicationEvents2_WindowDeactivateEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_WindowDeactivateDelegate != null) 
										&& aSink.m_WindowDeactivateDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its WindowSelectionChange field set.
		/// </summary>
		public void add_WindowSelectionChange(ApplicationEvents2_WindowSelectionChangeEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_WindowSelectionChangeDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes one WindowSelectionChange subscription; an unmatched handler leaves the
		/// list and the connection point untouched.
		/// </summary>
		public void remove_WindowSelectionChange(ApplicationEvents2_WindowSelectionChangeEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_WindowSelectionChangeDelegate != null) 
										&& aSink.m_WindowSelectionChangeDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its WindowBeforeRightClick field set.
		/// </summary>
		public void add_WindowBeforeRightClick(ApplicationEvents2_WindowBeforeRightClickEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_WindowBeforeRightClickDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes the first matching WindowBeforeRightClick sink and clears both shared
		/// fields if the list becomes empty.
		/// </summary>
		public void remove_WindowBeforeRightClick(ApplicationEvents2_WindowBeforeRightClickEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_WindowBeforeRightClickDelegate != null) 
										&& aSink.m_WindowBeforeRightClickDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// This subscription advises a new sink with only its WindowBeforeDoubleClick field set.
		/// </summary>
		public void add_WindowBeforeDoubleClick(ApplicationEvents2_WindowBeforeDoubleClickEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_ConnectionPoint == null))
				{
					this.Init();
				}
				
				ApplicationEvents2_SinkHelper aSink = new ApplicationEvents2_SinkHelper();
				int aCookie;
				this.m_ConnectionPoint.Advise(aSink, out aCookie);
				aSink.m_dwCookie = aCookie;
				aSink.m_WindowBeforeDoubleClickDelegate = handler;
				this.m_aEventSinkHelpers.Add(aSink);
			}
		}
		
		/// <summary>
		/// This removes one WindowBeforeDoubleClick subscription, matched by delegate equality, and
		/// stops at the first match.
		/// </summary>
		public void remove_WindowBeforeDoubleClick(ApplicationEvents2_WindowBeforeDoubleClickEventHandler handler)
		{
			lock (this)
			{
				if ((this.m_aEventSinkHelpers != null))
				{
					int i = 0;
					int c = this.m_aEventSinkHelpers.Count;
					if ((i < c))
					{
						do
						{
							
							ApplicationEvents2_SinkHelper aSink = ((ApplicationEvents2_SinkHelper)(this.m_aEventSinkHelpers[i]));
							if (((aSink.m_WindowBeforeDoubleClickDelegate != null) 
										&& aSink.m_WindowBeforeDoubleClickDelegate.Equals(handler)))
							{
								this.m_aEventSinkHelpers.RemoveAt(i);
								this.m_ConnectionPoint.Unadvise(aSink.m_dwCookie);
								if ((c == 1))
								{
									global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
									this.m_ConnectionPoint = null;
									this.m_aEventSinkHelpers = null;
								}
								
								break;
							}
							i = (i + 1);
						}
						while ((i < c));
					}
				}
			}
		}
		
		/// <summary>
		/// The cast throws InvalidCastException if the container does not implement
		/// IConnectionPointContainer. No COM call is made here; the connection point is not sought
		/// until the first add.
		/// </summary>
		public ApplicationEvents2_EventProvider(object container)
		{
			this.m_ConnectionPointContainer = ((global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
		}

		/// <summary>
		/// Runs Finalize directly, then SuppressFinalize so the garbage collector does not run it a
		/// second time for this instance.
		/// </summary>
		public void Dispose()
		{
			this.Finalize();
			global::System.GC.SuppressFinalize(this);
		}
	}
}
