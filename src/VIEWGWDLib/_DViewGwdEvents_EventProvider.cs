/*
 * Connects .NET event handlers to the events of a COM connection-point container. On the first
 * subscription, Init finds the connection point for one event interface. Each added handler gets
 * its own sink helper, advised on that point, whose cookie and delegate are stored in a shared
 * list. Removing a handler finds its sink, unadvises the cookie and drops it from the list. When
 * the last sink is removed, the connection point is released and both fields go back to null, so
 * the next subscription runs Init again. Every add and remove accessor holds the monitor on this
 * instance while it reads or changes this shared state.
 */
using System;
namespace VIEWGWDLib
{

	internal sealed partial class _DViewGwdEvents_EventProvider : _DViewGwdEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor and only read afterwards; Init asks it for the connection
		/// point each time the provider starts from an empty state.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Holds one sink helper per active subscription, across all events. It is null until the
		/// first add and again after the last remove, so each accessor checks or rebuilds it before
		/// use.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null means no subscription is active; the add accessors test this field, not the list,
		/// to decide whether Init must run first.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Looks up the connection point and creates an empty sink list. Callers run it only while
		/// holding the instance lock and only when m_ConnectionPoint is null, so it never replaces
		/// a live point that still has sinks.
		/// </summary>
		private void  Init()
		{
			System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
			// Sixteen fixed bytes form the interface identifier passed to FindConnectionPoint;
			// this choice of interface decides which outgoing calls the sinks receive.
			Guid tmp_guid = new Guid(new byte[] { (byte) 0x64, (byte) 0xF8, (byte) 0xAC, (byte) 0xC8, (byte) 0x6B, (byte) 0xFA, (byte) 0xD3, (byte) 0x11, (byte) 0x88, (byte) 0x30, (byte) 0x52, (byte) 0x54, (byte) 0x4C, (byte) 0xBA, (byte) 0x78, (byte) 0x3B });
			// If the container does not support this interface, FindConnectionPoint fails here.
			// Neither field has been assigned yet, so the provider stays in its empty state.
			m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out pCP);
			m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint) pCP;
			// The list is created only after the connection point is stored, so both fields are
			// set together for the next Advise.
			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		/// <summary>
		/// Each add creates a separate COM advise connection, even when the same delegate is added
		/// twice; two adds give two sinks with two cookies.
		/// </summary>
		public event _DViewGwdEvents_SRCChangeEventHandler SRCChange
		{
			add
			{
				// Locking on this instance means that concurrent adds and removes on any of these
				// events run one at a time against the shared list and connection point.
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					// The sink is added to the list only after Advise returns a cookie. If Advise
					// throws, the list is left as it was, and the finally block still releases the
					// lock.
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					// Only this one delegate field is set on the new sink, so remove accessors for
					// other events skip it because their field on it is null.
					pSink.m_SRCChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					// A null list means nothing is subscribed to any event, so the remove does
					// nothing.
					if (m_aEventSinkHelpers != null)
					{
						// The count is read before any removal. Because the loop breaks right
						// after RemoveAt, the index never runs past the shortened list.
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// The match uses delegate equality on this event's field only, and the
							// scan starts at index 0. If the same handler was added twice, the
							// first matching sink is removed and the second stays advised. A
							// handler that is not found leaves everything unchanged.
							if (sink.m_SRCChangeDelegate != null && sink.m_SRCChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								// The cookie stored at add time is what tells the connection point
								// which advise to end.
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								// A count of 1 means this sink was the only one left for any
								// event. Example: with three sinks the count is 3, so the point
								// stays open and two sinks remain. With one sink, the point is
								// released and both fields become null.
								if (count == 1)
								{
									// Releases the runtime callable wrapper's reference to the
									// connection point before the field is cleared, so a later
									// Init gets a new one.
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Same subscribe and unsubscribe protocol as SRCChange, with the sink's font-path delegate
		/// field set instead.
		/// </summary>
		public event _DViewGwdEvents_FontPathChangeEventHandler FontPathChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					// The null test works for both a provider that has never subscribed and one
					// emptied by an earlier last removal.
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_FontPathChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// Sinks created for other events have a null font-path field and are
							// skipped by the null check before Equals is called.
							if (sink.m_FontPathChangeDelegate != null && sink.m_FontPathChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// The sink for this event stores only the BWS path delegate, while its cookie comes from
		/// the shared connection point.
		/// </summary>
		public event _DViewGwdEvents_BWSPathChangeEventHandler BWSPathChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_BWSPathChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// Matching relies on the delegate's Equals, so removal needs the same
							// target and method that were added.
							if (sink.m_BWSPathChangeDelegate != null && sink.m_BWSPathChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Toolbar change subscriptions share the one list with every other event, so their removal
		/// can be the one that releases the connection point.
		/// </summary>
		public event _DViewGwdEvents_ShowMainToolBarChangeEventHandler ShowMainToolBarChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_ShowMainToolBarChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_ShowMainToolBarChangeDelegate != null && sink.m_ShowMainToolBarChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								// The count here covers sinks from all events, not only toolbar
								// sinks. The point closes only when no subscription of any kind
								// remains.
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Follows the same lazy Init, per-handler Advise and recorded cookie as the other events.
		/// </summary>
		public event _DViewGwdEvents_ShowMarkupBarChangeEventHandler ShowMarkupBarChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_ShowMarkupBarChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_ShowMarkupBarChangeDelegate != null && sink.m_ShowMarkupBarChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Each status bar handler added is advised separately, so the container calls one sink per
		/// handler.
		/// </summary>
		public event _DViewGwdEvents_ShowStatusBarChangeEventHandler ShowStatusBarChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_ShowStatusBarChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_ShowStatusBarChangeDelegate != null && sink.m_ShowStatusBarChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Path info visibility subscriptions are stored the same way: one sink, one cookie, one
		/// delegate field.
		/// </summary>
		public event _DViewGwdEvents_HidePathInfoChangeEventHandler HidePathInfoChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_HidePathInfoChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// Compares only the path info delegate field of each sink, in list
							// order.
							if (sink.m_HidePathInfoChangeDelegate != null && sink.m_HidePathInfoChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Zoom handlers get their own sinks, and removal ends only the advise recorded for the
		/// matching sink.
		/// </summary>
		public event _DViewGwdEvents_ZoomEventHandler Zoom
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_ZoomDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// Removing an unknown handler falls through the loop without
							// unadvising anything.
							if (sink.m_ZoomDelegate != null && sink.m_ZoomDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Every DblClick subscription runs Init only if no connection point is currently held.
		/// </summary>
		public event _DViewGwdEvents_DblClickEventHandler DblClick
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_DblClickDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_DblClickDelegate != null && sink.m_DblClickDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								// After the last sink of any event is removed, the next add on any
								// event runs Init again.
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Uses the same locking and bookkeeping as the other events, with the scroll bar delegate
		/// field on the sink.
		/// </summary>
		public event _DViewGwdEvents_ShowScrollBarChangeEventHandler ShowScrollBarChange
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_ShowScrollBarChangeDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_ShowScrollBarChangeDelegate != null && sink.m_ShowScrollBarChangeDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Begin-of-load handlers are advised through the shared connection point, and their sinks
		/// are kept in the shared list.
		/// </summary>
		public event _DViewGwdEvents_BeginLoadFileEventHandler BeginLoadFile
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_BeginLoadFileDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							// The loop stops at the first sink whose begin-load delegate equals
							// the given handler.
							if (sink.m_BeginLoadFileDelegate != null && sink.m_BeginLoadFileDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Both load notifications follow this same protocol; only the delegate field stored on the
		/// sink differs.
		/// </summary>
		public event _DViewGwdEvents_EndLoadFileEventHandler EndLoadFile
		{
			add
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_ConnectionPoint == null)
						Init();
					_DViewGwdEvents_SinkHelper pSink = new _DViewGwdEvents_SinkHelper();
					int cookie = 0;
					m_ConnectionPoint.Advise(pSink, out cookie);
					pSink.m_dwCookie = cookie;
					pSink.m_EndLoadFileDelegate = value;
					m_aEventSinkHelpers.Add(pSink);
				}
				finally
				{
					System.Threading.Monitor.Exit(this);
				}
			}
			remove
			{
				System.Threading.Monitor.Enter(this);
				try
				{
					if (m_aEventSinkHelpers != null)
					{
						int count = m_aEventSinkHelpers.Count;
						for (int index = 0; index < count; index++)
						{
							_DViewGwdEvents_SinkHelper sink = (_DViewGwdEvents_SinkHelper) m_aEventSinkHelpers[index];
							if (sink.m_EndLoadFileDelegate != null && sink.m_EndLoadFileDelegate.Equals(value))
							{
								m_aEventSinkHelpers.RemoveAt(index);
								m_ConnectionPoint.Unadvise(sink.m_dwCookie);
								// The release and null reset happen inside the lock, so no
								// concurrent add can Advise on a point that is being released.
								if (count == 1)
								{
									System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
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
					System.Threading.Monitor.Exit(this);
				}
			}
		}

		/// <summary>
		/// Stores the container only; no connection point is looked up until the first handler is
		/// added. The cast throws if the object does not implement IConnectionPointContainer.
		/// </summary>
		public _DViewGwdEvents_EventProvider(object connectionPointContainer_)
		{
			m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer_;
		}

		/// <summary>
		/// Required by the IDisposable interface. 
		/// </summary>
		public void Dispose()
		{
			// After Finalize runs, SuppressFinalize stops the runtime from finalizing this object
			// later.
			Finalize();
			GC.SuppressFinalize(this);
		}
	}
}
