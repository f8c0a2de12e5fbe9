/*
 * The rest of _DDTPlot32Events_EventProvider: the Finalize cleanup that Dispose runs, which
 * unadvises every sink still listed and releases the connection point.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace DTPlot32Lib
{
	internal sealed partial class _DDTPlot32Events_EventProvider
	{
		private void Finalize()
		{
			Monitor.Enter(this);
			try
			{
				if (m_ConnectionPoint != null)
				{
					foreach (_DDTPlot32Events_SinkHelper sink in m_aEventSinkHelpers)
					{
						m_ConnectionPoint.Unadvise(sink.m_dwCookie);
					}
					if (Marshal.IsComObject(m_ConnectionPoint))
					{
						Marshal.ReleaseComObject(m_ConnectionPoint);
					}
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
			catch (Exception)
			{
			}
			finally
			{
				Monitor.Exit(this);
			}
		}
	}
}
