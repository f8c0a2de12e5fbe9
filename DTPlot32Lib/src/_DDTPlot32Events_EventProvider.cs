/*
 * Turns .NET event subscriptions on the plot control into COM connection-point advisories. Each
 * add_ method takes the lock on this object and, on first use, finds the connection point for
 * _DDTPlot32Events. It then advises a new sink helper that carries just that handler and keeps the
 * helper in a list. Each remove_ method unadvises the first helper whose delegate of that kind
 * equals the handler and drops it from the list. When the last helper goes, the connection point
 * is released and the list set to null, so the next add starts again from Init.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using System.Threading;

namespace DTPlot32Lib
{ 
	internal sealed partial class _DDTPlot32Events_EventProvider : _DDTPlot32Events_Event, IDisposable
	{
		/// <summary>
		/// Set from the control object passed to the constructor; Init looks up the event
		/// connection point on it.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// Sink helpers currently advised, of all event kinds in one list; null before Init and
		/// again after the last helper is removed.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null means not connected; every add_ method tests it to decide whether Init must run
		/// first.
		/// </summary>
		private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;

		/// <summary>
		/// Called only from the add_ methods, under the lock, and only when no connection point is
		/// held, so replacing the helper list loses no advised sinks.
		/// </summary>
		private void Init()
		{
			UCOMIConnectionPoint tmp;

			// Same GUID as the _DDTPlot32Events interface, so this asks the control for the
			// connection point of that event interface.
			Guid tmpGuid = new Guid(0x81820E42, 0x3A07, 0x11CF, 0xB6, 0x97, 0x00, 0x20, 0xAF, 0xEB, 0x10, 0xA0);
			m_ConnectionPointContainer.FindConnectionPoint(ref tmpGuid, out tmp);
			m_ConnectionPoint = (UCOMIConnectionPoint) tmp;

			m_aEventSinkHelpers = new System.Collections.ArrayList();
		}

		public void add_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler)
		{
			// Locks on this provider, so all add_ and remove_ calls, of any event kind, run one at
			// a time.
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				// One helper per handler: adding the same handler twice advises two sinks, and it
				// runs twice per event until it is removed twice.
				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				// Advise connects the sink to the control and returns the cookie that Unadvise
				// needs later; if it throws, the helper is never listed and the finally block
				// still releases the lock.
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_MouseUpDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes at most one subscription; a null handler, or one never added, leaves the list
		/// and the connection unchanged.
		/// </summary>
		public void remove_MouseUp(_DDTPlot32Events_MouseUpEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				// Count is read before any removal, so the value 1 below means the removed helper
				// was the only one of any kind.
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					// Matches only helpers holding a MouseUp delegate equal to the handler, so
					// helpers advised for other events are skipped even though they share the
					// list.
					if (sinkHelper.m_MouseUpDelegate != null && handler != null
						&& sinkHelper.m_MouseUpDelegate.Equals (handler))
					{
						// The loop breaks right after this removal, so the shifted indexes are
						// never read.
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						// Example: with a MouseUp and a Click helper listed, count is 2 and
						// removing MouseUp keeps the connection; removing Click later sees count 1
						// and tears it down.
						if (count == 1)
						{
							// Drops the runtime's reference to the connection point; Init fetches
							// a fresh one on the next add.
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_MouseMoveDelegate.
		/// </summary>
		public void add_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_MouseMoveDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_MouseMoveDelegate.
		/// </summary>
		public void remove_MouseMove(_DDTPlot32Events_MouseMoveEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_MouseMoveDelegate != null && handler != null
						&& sinkHelper.m_MouseMoveDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_MouseDownDelegate.
		/// </summary>
		public void add_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_MouseDownDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_MouseDownDelegate.
		/// </summary>
		public void remove_MouseDown(_DDTPlot32Events_MouseDownEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_MouseDownDelegate != null && handler != null
						&& sinkHelper.m_MouseDownDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_KeyUpDelegate.
		/// </summary>
		public void add_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_KeyUpDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_KeyUpDelegate.
		/// </summary>
		public void remove_KeyUp(_DDTPlot32Events_KeyUpEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_KeyUpDelegate != null && handler != null
						&& sinkHelper.m_KeyUpDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_KeyPressDelegate.
		/// </summary>
		public void add_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_KeyPressDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_KeyPressDelegate.
		/// </summary>
		public void remove_KeyPress(_DDTPlot32Events_KeyPressEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_KeyPressDelegate != null && handler != null
						&& sinkHelper.m_KeyPressDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_KeyDownDelegate.
		/// </summary>
		public void add_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_KeyDownDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_KeyDownDelegate.
		/// </summary>
		public void remove_KeyDown(_DDTPlot32Events_KeyDownEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_KeyDownDelegate != null && handler != null
						&& sinkHelper.m_KeyDownDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_DblClickDelegate.
		/// </summary>
		public void add_DblClick(_DDTPlot32Events_DblClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_DblClickDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_DblClickDelegate.
		/// </summary>
		public void remove_DblClick(_DDTPlot32Events_DblClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_DblClickDelegate != null && handler != null
						&& sinkHelper.m_DblClickDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
		/// <summary>
		/// Same steps as add_MouseUp, with the handler stored in m_ClickDelegate.
		/// </summary>
		public void add_Click(_DDTPlot32Events_ClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint == null)
				{
					Init();
				}

				_DDTPlot32Events_SinkHelper sinkHelper = new _DDTPlot32Events_SinkHelper();
				int cookie;
				m_ConnectionPoint.Advise(sinkHelper, out cookie);
				sinkHelper.m_dwCookie = cookie;
				sinkHelper.m_ClickDelegate = handler;

				m_aEventSinkHelpers.Add(sinkHelper);
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same search and teardown as remove_MouseUp, matching on m_ClickDelegate.
		/// </summary>
		public void remove_Click(_DDTPlot32Events_ClickEventHandler handler)
		{
			Monitor.Enter(this);
			try
			{
				int count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
				for (int index = 0; index < count; ++index)
				{
					_DDTPlot32Events_SinkHelper sinkHelper
						= (_DDTPlot32Events_SinkHelper) m_aEventSinkHelpers[index];
					if (sinkHelper.m_ClickDelegate != null && handler != null
						&& sinkHelper.m_ClickDelegate.Equals (handler))
					{
						m_aEventSinkHelpers.RemoveAt(index);

						m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
						if (count == 1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint = null;
							m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Takes the control object as a connection point container; the cast throws
		/// InvalidCastException if the object lacks that interface. Nothing is connected until the
		/// first add_ call.
		/// </summary>
		public _DDTPlot32Events_EventProvider(Object pCPC)
		{
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer) pCPC;
		}

		#region " IDisposable members "

		/// <summary>
		/// Runs Finalize directly, then suppresses finalization so the garbage collector does not
		/// call it a second time.
		/// </summary>
		public void Dispose()
		{
			Finalize();
			GC.SuppressFinalize(this);
		}

		#endregion

	}
}
