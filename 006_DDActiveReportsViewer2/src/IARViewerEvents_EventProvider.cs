/*
 * Connects a COM object's connection-point events to .NET delegates. The constructor keeps the
 * object as an IConnectionPointContainer, and the first add_ call runs Init, which finds one
 * connection point by a fixed GUID and creates the helper list. Each add_ call creates a new
 * IARViewerEvents_SinkHelper, subscribes it with Advise, stores the returned cookie and one
 * delegate on it, and appends it. Each remove_ call finds the first helper whose field for that
 * event equals the handler, unsubscribes it with Unadvise, and releases the connection point once
 * the last helper is gone. Dispose or the finalizer calls ReleaseSinks to unsubscribe whatever
 * remains.
 */
using System;
using System.Runtime.InteropServices;
namespace DDActiveReportsViewer2
{
	/// <summary>
	/// Each public add_/remove_ pair handles one event, and all pairs share the single connection
	/// point and helper list. Handlers for different events therefore get their own COM
	/// subscriptions on the same point.
	/// </summary>
	internal sealed class IARViewerEvents_EventProvider : IARViewerEvents_Event, System.IDisposable
	{
		/// <summary>
		/// Set by the constructor from the wrapped COM object and read only by Init to look up the
		/// connection point; ReleaseSinks sets it to null.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Holds one IARViewerEvents_SinkHelper per successful add_ call, in subscription order. It
		/// is null before the first add_ call and after the last helper is removed. Init, the
		/// remove_ methods and ReleaseSinks set or clear it together with m_ConnectionPoint.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Looked up lazily. The add_ methods test it for null to decide whether Init must run, and
		/// every cookie stored on a helper was issued by this one point.
		/// </summary>
		private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
		/// <summary>
		/// Resolves the connection point and starts an empty helper list. It is called only from
		/// add_ methods, while the caller holds the monitor and m_ConnectionPoint is null.
		/// </summary>
		private void Init()
		{
			// The result goes into a local and is copied to the field only after
			// FindConnectionPoint returns. If the lookup throws, the field stays null and the next
			// add_ call tries Init again.
			System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
			// FindConnectionPoint looks the point up by this fixed GUID. The same GUID serves
			// every event in this class, since all of them go through the one point.
			System.Guid tmpGuid = new System.Guid(new byte[] { 0xA2, 0xC2, 0xC7, 0, 130, 0x8B, 0xD1, 0x11, 0x8B, 0x57, 0, 160, 0xC9, 0x8C, 0xD9, 0x2B });
			this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out tempConnectionPoint);
			this.m_ConnectionPoint = tempConnectionPoint;
			// A new list is created on every Init, including after a remove_ call has released the
			// point, so helpers from before a release never mix with new ones.
			this.m_aEventSinkHelpers = new System.Collections.ArrayList();
		}
		/// <summary>
		/// Subscribes one MouseDown handler. Each call adds a new sink even if the same delegate is
		/// already registered, so adding it twice gives two COM subscriptions with two cookies.
		/// </summary>
		public void add_MouseDown(IARViewerEvents_MouseDownEventHandler aHandler)
		{
			// The monitor on this instance serializes the add_ and remove_ methods against one
			// another. Init therefore runs at most once between releases, and no two of these
			// methods change the list at the same time.
			System.Threading.Monitor.Enter(this);
			try
			{
				// Setup is lazy: no connection point is looked up until the first handler of any
				// event is added, or the first one after the last handler was removed.
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				// Advise registers the helper with the COM object and returns a cookie. If Advise
				// throws, the finally block still exits the monitor, and the helper is never added
				// to the list.
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				// The cookie is what Unadvise needs later, both in the remove_ methods and in
				// ReleaseSinks.
				tmp.m_dwCookie = tmpInt;
				// Only the MouseDown field is set on this helper. That is how remove_MouseDown
				// recognises helpers that belong to this event.
				tmp.m_MouseDownDelegate = aHandler;
				// Appending keeps list order equal to subscription order. The remove_ search scans
				// from index 0, so the oldest matching helper is removed first.
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Unsubscribes one MouseDown registration of aHandler. If the handler was never added, or
		/// nothing has been added at all, the method returns without changing anything.
		/// </summary>
		public void remove_MouseDown(IARViewerEvents_MouseDownEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Null means no sinks are registered, either before the first add_ call or after
				// the last helper was removed, so there is nothing to search.
				if (this.m_aEventSinkHelpers != null)
				{
					// The count is taken before the loop. It stays valid because the loop breaks
					// right after its single RemoveAt.
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						// Delegate.Equals compares target and method, so a separately created
						// delegate for the same method on the same object still matches. Helpers
						// registered for other events have a null MouseDown field and are skipped.
						if (tmp.m_MouseDownDelegate != null && tmp.m_MouseDownDelegate.Equals(aHandler))
						{
							// Removing index i and then breaking means only one registration goes
							// per call. If aHandler was added twice, a second remove_ call is
							// needed.
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							// nArrayLen is the count before RemoveAt, so a value of 1 or less
							// means the list is now empty. Example: with 3 helpers and a match at
							// index 1, two remain and the point is kept; with 1 helper, the list
							// empties and the point is released.
							if (nArrayLen <= 1)
							{
								// Releasing the runtime callable wrapper and nulling both fields
								// returns the provider to its initial state. A later add_ call
								// then runs Init again and builds a fresh point and list.
								System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
								this.m_ConnectionPoint = null;
								this.m_aEventSinkHelpers = null;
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
		/// <summary>
		/// Follows the same flow as add_MouseDown but stores the handler in m_MouseMoveDelegate. A
		/// MouseMove handler and a MouseDown handler from the same object still get separate
		/// helpers and cookies.
		/// </summary>
		public void add_MouseMove(IARViewerEvents_MouseMoveEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_MouseMoveDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Matches only helpers whose m_MouseMoveDelegate equals aHandler. A helper created by
		/// another add_ method is never removed here.
		/// </summary>
		public void remove_MouseMove(IARViewerEvents_MouseMoveEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_MouseMoveDelegate != null && tmp.m_MouseMoveDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a MouseUp handler through the shared connection point. The monitor covers Init,
		/// Advise and the list append as one step.
		/// </summary>
		public void add_MouseUp(IARViewerEvents_MouseUpEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_MouseUpDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes the oldest MouseUp helper for aHandler. The connection point is shared by all
		/// events, and it is released only once no helper of any kind remains.
		/// </summary>
		public void remove_MouseUp(IARViewerEvents_MouseUpEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_MouseUpDelegate != null && tmp.m_MouseUpDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a DblClick handler. A null aHandler is still advised, but remove_DblClick can
		/// never match it because the search skips null fields; ReleaseSinks still unadvises it.
		/// </summary>
		public void add_DblClick(IARViewerEvents_DblClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_DblClickDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Like the other remove_ methods, uses the count captured before removal to decide whether
		/// to release the point.
		/// </summary>
		public void remove_DblClick(IARViewerEvents_DblClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_DblClickDelegate != null && tmp.m_DblClickDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a KeyDown handler. The cookie returned by Advise is kept on the helper itself
		/// rather than in a separate map.
		/// </summary>
		public void add_KeyDown(IARViewerEvents_KeyDownEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_KeyDownDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Finds the first KeyDown helper equal to aHandler and unadvises it by its stored cookie.
		/// </summary>
		public void remove_KeyDown(IARViewerEvents_KeyDownEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_KeyDownDelegate != null && tmp.m_KeyDownDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a KeyPress handler using the same lazy Init, Advise, cookie and append
		/// sequence as the other add_ methods.
		/// </summary>
		public void add_KeyPress(IARViewerEvents_KeyPressEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_KeyPressDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes a KeyPress registration. When no helper matches, the loop finishes without
		/// touching the list or the connection point.
		/// </summary>
		public void remove_KeyPress(IARViewerEvents_KeyPressEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_KeyPressDelegate != null && tmp.m_KeyPressDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a KeyUp handler. If Init has to run here, this is the first subscription since the
		/// provider was built or since its list was last emptied.
		/// </summary>
		public void add_KeyUp(IARViewerEvents_KeyUpEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_KeyUpDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Unsubscribes a KeyUp handler. The monitor is released in the finally block even if
		/// Unadvise or ReleaseComObject throws.
		/// </summary>
		public void remove_KeyUp(IARViewerEvents_KeyUpEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_KeyUpDelegate != null && tmp.m_KeyUpDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a ToolbarClick handler on a new helper on which only m_ToolbarClickDelegate is
		/// set.
		/// </summary>
		public void add_ToolbarClick(IARViewerEvents_ToolbarClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_ToolbarClickDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes one ToolbarClick registration. Helpers for other events keep their cookies and
		/// stay advised.
		/// </summary>
		public void remove_ToolbarClick(IARViewerEvents_ToolbarClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_ToolbarClickDelegate != null && tmp.m_ToolbarClickDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a handler for _HyperLinkOld, held in m__HyperLinkOldDelegate. It is kept apart
		/// from the hyperLink registration below, which uses its own field and handler type.
		/// </summary>
		public void add__HyperLinkOld(IARViewerEvents__HyperLinkOldEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m__HyperLinkOldDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Matches on m__HyperLinkOldDelegate only, so hyperLink handlers are never removed here.
		/// </summary>
		public void remove__HyperLinkOld(IARViewerEvents__HyperLinkOldEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m__HyperLinkOldDelegate != null && tmp.m__HyperLinkOldDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a LoadCompleted handler. The subscription lasts until remove_LoadCompleted, Dispose
		/// or finalization.
		/// </summary>
		public void add_LoadCompleted(IARViewerEvents_LoadCompletedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_LoadCompletedDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes a LoadCompleted registration, found by delegate equality and unsubscribed by its
		/// stored cookie.
		/// </summary>
		public void remove_LoadCompleted(IARViewerEvents_LoadCompletedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_LoadCompletedDelegate != null && tmp.m_LoadCompletedDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a TOCClick handler through its own Advise call and cookie.
		/// </summary>
		public void add_TOCClick(IARViewerEvents_TOCClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_TOCClickDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Unadvises the oldest TOCClick helper equal to aHandler.
		/// </summary>
		public void remove_TOCClick(IARViewerEvents_TOCClickEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_TOCClickDelegate != null && tmp.m_TOCClickDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a TOCSelChange handler. Like every add_ method, it never checks for an existing
		/// equal handler.
		/// </summary>
		public void add_TOCSelChange(IARViewerEvents_TOCSelChangeEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_TOCSelChangeDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes one TOCSelChange helper, and releases the point if that helper was the only one
		/// of any kind.
		/// </summary>
		public void remove_TOCSelChange(IARViewerEvents_TOCSelChangeEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_TOCSelChangeDelegate != null && tmp.m_TOCSelChangeDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a handler for _ErrorOld via m__ErrorOldDelegate, separate from the Error event
		/// handled by add_Error.
		/// </summary>
		public void add__ErrorOld(IARViewerEvents__ErrorOldEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m__ErrorOldDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Searches m__ErrorOldDelegate only, so Error handlers added with add_Error stay in place.
		/// </summary>
		public void remove__ErrorOld(IARViewerEvents__ErrorOldEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m__ErrorOldDelegate != null && tmp.m__ErrorOldDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a PrintAborted handler. Its helper carries only m_PrintAbortedDelegate and the
		/// cookie from this Advise call.
		/// </summary>
		public void add_PrintAborted(IARViewerEvents_PrintAbortedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_PrintAbortedDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes one PrintAborted registration. A second equal registration, if present, stays
		/// advised until another call.
		/// </summary>
		public void remove_PrintAborted(IARViewerEvents_PrintAbortedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_PrintAbortedDelegate != null && tmp.m_PrintAbortedDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a FindProgress handler on the shared connection point, running Init first if no
		/// point is held.
		/// </summary>
		public void add_FindProgress(IARViewerEvents_FindProgressEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_FindProgressDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Unsubscribes the first FindProgress helper equal to aHandler and stops searching.
		/// </summary>
		public void remove_FindProgress(IARViewerEvents_FindProgressEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_FindProgressDelegate != null && tmp.m_FindProgressDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a MouseOver handler with its own helper and cookie.
		/// </summary>
		public void add_MouseOver(IARViewerEvents_MouseOverEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_MouseOverDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes a MouseOver registration. If it was the last helper, both fields become null
		/// until the next add_ call.
		/// </summary>
		public void remove_MouseOver(IARViewerEvents_MouseOverEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_MouseOverDelegate != null && tmp.m_MouseOverDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a hyperLink handler in m_hyperLinkDelegate, which is distinct from
		/// m__HyperLinkOldDelegate.
		/// </summary>
		public void add_hyperLink(IARViewerEvents_hyperLinkEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_hyperLinkDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Matches on m_hyperLinkDelegate only, so _HyperLinkOld registrations are untouched.
		/// </summary>
		public void remove_hyperLink(IARViewerEvents_hyperLinkEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_hyperLinkDelegate != null && tmp.m_hyperLinkDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a ZoomChanged handler. Each call costs one Advise on the COM connection point.
		/// </summary>
		public void add_ZoomChanged(IARViewerEvents_ZoomChangedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_ZoomChangedDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes one ZoomChanged helper by equality and cookie.
		/// </summary>
		public void remove_ZoomChanged(IARViewerEvents_ZoomChangedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_ZoomChangedDelegate != null && tmp.m_ZoomChangedDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers a PageModeChanged handler on a fresh helper.
		/// </summary>
		public void add_PageModeChanged(IARViewerEvents_PageModeChangedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_PageModeChangedDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Unadvises the oldest PageModeChanged helper equal to aHandler.
		/// </summary>
		public void remove_PageModeChanged(IARViewerEvents_PageModeChangedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_PageModeChangedDelegate != null && tmp.m_PageModeChangedDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Adds a ControlLoaded handler. As with every add_ method, the helper is appended only
		/// after Advise succeeds.
		/// </summary>
		public void add_ControlLoaded(IARViewerEvents_ControlLoadedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_ControlLoadedDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Removes one ControlLoaded registration, and releases the point when the list becomes
		/// empty.
		/// </summary>
		public void remove_ControlLoaded(IARViewerEvents_ControlLoadedEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_ControlLoadedDelegate != null && tmp.m_ControlLoadedDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Registers an Error handler in m_ErrorDelegate, separate from the _ErrorOld field.
		/// </summary>
		public void add_Error(IARViewerEvents_ErrorEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
				{
					this.Init();
				}
				IARViewerEvents_SinkHelper tmp = new IARViewerEvents_SinkHelper();
				int tmpInt = 0;
				this.m_ConnectionPoint.Advise(tmp, out tmpInt);
				tmp.m_dwCookie = tmpInt;
				tmp.m_ErrorDelegate = aHandler;
				this.m_aEventSinkHelpers.Add(tmp);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Searches m_ErrorDelegate only, so _ErrorOld handlers are left alone.
		/// </summary>
		public void remove_Error(IARViewerEvents_ErrorEventHandler aHandler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_aEventSinkHelpers != null)
				{
					int nArrayLen = this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < nArrayLen; i++)
					{
						IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
						if (tmp.m_ErrorDelegate != null && tmp.m_ErrorDelegate.Equals(aHandler))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
							if (nArrayLen <= 1)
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
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Runs only when Dispose was not called, since Dispose suppresses finalization. It
		/// unsubscribes any remaining sinks so the COM object releases them.
		/// </summary>
		~IARViewerEvents_EventProvider()
		{
			try
			{
				// Any exception from ReleaseSinks is swallowed, because an exception escaping a
				// finalizer would end the process.
				this.ReleaseSinks();
			}
			catch (System.Exception)
			{
			}
		}
		/// <summary>
		/// Unadvises every helper still in the list, empties the list, releases the connection
		/// point wrapper and drops the container reference. It does not take the monitor. A second
		/// call finds both fields null and only sets the container to null again.
		/// </summary>
		private void ReleaseSinks()
		{
			if (this.m_aEventSinkHelpers != null)
			{
				int nArrayLen = this.m_aEventSinkHelpers.Count;
				// Unlike the remove_ methods, this loop goes through every helper instead of
				// stopping at a match, so handlers for all events are unsubscribed.
				for (int i = 0; i < nArrayLen; i++)
				{
					IARViewerEvents_SinkHelper tmp = (IARViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
					this.m_ConnectionPoint.Unadvise(tmp.m_dwCookie);
				}
				// Clearing the list before nulling it drops the references this list holds to the
				// helpers.
				this.m_aEventSinkHelpers.Clear();
				this.m_aEventSinkHelpers = null;
			}
			if (this.m_ConnectionPoint != null)
			{
				// Releasing the runtime callable wrapper lets the COM connection point be freed
				// without waiting for garbage collection.
				System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
				this.m_ConnectionPoint = null;
			}
			// Drops the reference taken in the constructor, so this provider no longer keeps the
			// COM object reachable.
			this.m_ConnectionPointContainer = null;
		}
		/// <summary>
		/// Only stores the container; no COM call is made here. The cast throws
		/// InvalidCastException if the object does not implement IConnectionPointContainer, so a
		/// wrong object fails at construction rather than at the first add_ call.
		/// </summary>
		public IARViewerEvents_EventProvider(object aObjectWithConnectionPoints)
		{
			this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) aObjectWithConnectionPoints;
		}
		/// <summary>
		/// Unsubscribes and releases everything now, then suppresses the finalizer so ReleaseSinks
		/// does not run a second time during finalization.
		/// </summary>
		public void Dispose()
		{
			this.ReleaseSinks();
			System.GC.SuppressFinalize(this);
		}
	}
}
