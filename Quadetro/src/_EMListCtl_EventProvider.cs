using System.Runtime.InteropServices;

namespace Quadetro
{
    internal sealed partial class _EMListCtl_EventProvider
    {
        /// <summary>
        /// Called by Dispose: unadvises every sink still in the list, then releases the connection
        /// point, so the control calls no handler afterwards.
        /// </summary>
        public void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try {
                if (m_ConnectionPoint != null) {
                    foreach (_EMListCtl_SinkHelper helper in m_aEventSinkHelpers) {
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    ReleaseConnectionPoint();
                }
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only a COM connection point holds a reference count to release; one the control
        /// implements in managed code is simply dropped.
        /// </summary>
        private void ReleaseConnectionPoint()
        {
            if (Marshal.IsComObject(m_ConnectionPoint)) {
                Marshal.ReleaseComObject(m_ConnectionPoint);
            }
        }
    }
}
