/*
 * Links a COM object's toolbar event source to managed code: the container is held weakly, Init
 * fetches one connection point by a fixed GUID and starts an empty sink-helper list, and Dispose
 * runs Finalize at once.
 */
namespace IxtaRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    #pragma warning disable 67

    internal sealed partial class _ISWMVToolBarEvents_EventProvider : _ISWMVToolBarEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak, so the COM container can be collected; Init then finds no target to query.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid g = new Guid(new byte[] { 0x92, 0x41, 0x84, 0x97, 0x1e, 0xb9, 0x21,
				0x40, 0xa9, 0x1e, 0x5f, 0x9, 0xa, 0x68, 0x97, 0x47 } );

			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new ArrayList();
		}

		public _ISWMVToolBarEvents_EventProvider(Object pContainer)
		{
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)pContainer);
		}

		public void Dispose()
		{
			Finalize();
			// Finalize has already run here, so the garbage collector must not run it again.
			GC.SuppressFinalize(this);
		}
	}
}
