namespace IxtaRio
{
    using System;
    using System.Runtime.InteropServices;

    // Finalize is the provider's cleanup that Dispose calls; it is not a destructor.
    #pragma warning disable 465

    internal sealed partial class _ISWMVToolBarEvents_EventProvider
	{
		/// <summary>
		/// Unadvises every sink still registered and releases the connection point. Nothing to do
		/// when no connection point was looked up.
		/// </summary>
		public void Finalize()
		{
			lock (this)
			{
				if (m_ConnectionPoint != null)
				{
					int nSinks = m_aEventSinkHelpers.Count;
					for (int i = 0; i < nSinks; i++)
					{
						_ISWMVToolBarEvents_SinkHelper sink = (_ISWMVToolBarEvents_SinkHelper)m_aEventSinkHelpers[i];
						m_ConnectionPoint.Unadvise(sink.m_dwCookie);
					}
					Marshal.ReleaseComObject(m_ConnectionPoint);
					m_ConnectionPoint = null;
					m_aEventSinkHelpers = null;
				}
			}
		}
	}
}
