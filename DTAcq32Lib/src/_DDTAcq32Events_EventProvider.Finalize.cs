/*
 * The rest of _DDTAcq32Events_EventProvider: the Finalize cleanup that Dispose runs, which
 * unadvises every sink still listed and releases the connection point.
 */
namespace DTAcq32Lib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;

    internal sealed partial class _DDTAcq32Events_EventProvider
    {
        /// <summary>
        /// Unadvises every listed sink and releases the connection point; a later add_ starts over
        /// from Init. Errors from a source that is already gone are ignored.
        /// </summary>
        private void Finalize()
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DDTAcq32Events_SinkHelper sink in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                    }
                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    }
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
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
