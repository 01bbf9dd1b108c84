/*
 * Links a COM object's event source to managed code: the container is held weakly, Init fetches
 * one connection point by a fixed GUID and starts an empty sink-helper list, and Dispose runs
 * Finalize at once.
 */
namespace IxtaRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    #pragma warning disable 67

    internal sealed partial class _ISWMVCotationEvents_EventProvider : _ISWMVCotationEvents_Event, IDisposable
	{
		/// <summary>
		/// Weak, so this provider does not keep the COM container alive; Init needs it still
		/// reachable.
		/// </summary>
		private WeakReference m_wkConnectionPointContainer;
		private ArrayList m_aEventSinkHelpers;
		private IConnectionPoint m_ConnectionPoint;

		private void Init()
		{
			IConnectionPoint pCP = null;
			Guid g = new Guid(new byte[] { 0xdd, 0x63, 0x40, 0x60, 0x89, 0xee, 0x73,
				0x4c, 0x86, 0xb4, 0x8b, 0x53, 0xa5, 0x9b, 0xce, 0x9c } );

			((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref g, out pCP);
			m_ConnectionPoint = pCP;
			m_aEventSinkHelpers = new ArrayList();
		}

		public _ISWMVCotationEvents_EventProvider(Object pContainer)
		{
			// Throws InvalidCastException unless pContainer implements IConnectionPointContainer.
			m_wkConnectionPointContainer = new WeakReference((IConnectionPointContainer)pContainer);
		}

		public void Dispose()
		{
			Finalize();
			GC.SuppressFinalize(this);
		}
	}
}
