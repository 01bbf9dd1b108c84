/*
 * Declares managed bindings for a COM component: a control class with its dispatch interface, a
 * manager class with its interface, and an outgoing event interface whose three events each carry
 * one int. Managed code subscribes to OnDada, OnItemDeleted or OnSelectionChanged through the
 * event provider. On the first subscription the provider finds the connection point on the COM
 * object; then, for each handler, it creates a sink helper, advises it and keeps its cookie. The
 * COM object calls back into each advised sink, which forwards the index to the one delegate it
 * holds. Removing a handler unadvises its sink, and removing the last sink or calling Dispose
 * releases the connection point, so a later add starts over.
 */
#pragma warning disable 1591

namespace SWOODCAMTVLib
{

    /// <summary>
    /// Support class for the _DSWOODCAMTVEvents event source.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(((short)(16)))]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DSWOODCAMTVEvents_SinkHelper : _DSWOODCAMTVEvents
    {

        /// <summary>
        /// Holds delegates for the OnDada event.
        /// </summary>
        public _DSWOODCAMTVEvents_OnDadaEventHandler m_OnDadaDelegate;

        /// <summary>
        /// Holds delegates for the OnItemDeleted event.
        /// </summary>
        public _DSWOODCAMTVEvents_OnItemDeletedEventHandler m_OnItemDeletedDelegate;

        /// <summary>
        /// Holds delegates for the OnSelectionChanged event.
        /// </summary>
        public _DSWOODCAMTVEvents_OnSelectionChangedEventHandler m_OnSelectionChangedDelegate;
        /// <summary>
        /// Cookie from IConnectionPoint.Advise for this sink, stored by the provider right after
        /// advising and passed back to Unadvise so that exactly this sink is detached. It stays 0
        /// until then.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Wrapper method for SWOODCAMTVLib._DSWOODCAMTVEvents.OnDada.
        /// </summary>
        /// <param name="Index">An int parameter.</param>
        public void OnDada(int Index)
        {
            // The COM source calls this on every advised sink, but the provider sets this delegate
            // only on sinks made by the OnDada add accessor. On all other sinks the null check
            // turns the call into a no-op.
            if ((m_OnDadaDelegate != null))
            {
                // The delegate may be a multicast chain. It runs synchronously on the thread that
                // delivers the COM callback, and an exception it throws propagates out of this
                // method.
                m_OnDadaDelegate(Index);
            }
        }

        /// <summary>
        /// Wrapper method for SWOODCAMTVLib._DSWOODCAMTVEvents.OnItemDeleted.
        /// </summary>
        /// <param name="Index">An int parameter.</param>
        public void OnItemDeleted(int Index)
        {
            // Set only on sinks made by the OnItemDeleted add accessor; other sinks ignore this
            // callback.
            if ((m_OnItemDeletedDelegate != null))
            {
                m_OnItemDeletedDelegate(Index);
            }
        }

        /// <summary>
        /// Wrapper method for SWOODCAMTVLib._DSWOODCAMTVEvents.OnSelectionChanged.
        /// </summary>
        /// <param name="Index">An int parameter.</param>
        public void OnSelectionChanged(int Index)
        {
            // Set only on sinks made by the OnSelectionChanged add accessor; other sinks ignore
            // this callback.
            if ((m_OnSelectionChangedDelegate != null))
            {
                m_OnSelectionChangedDelegate(Index);
            }
        }
        /// <summary>
        /// Internal, so only code in this assembly, here the provider's add accessors, creates
        /// sinks. All delegates start null and the cookie 0, so a new sink ignores every callback
        /// until a delegate is assigned.
        /// </summary>
        internal _DSWOODCAMTVEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnDadaDelegate = null;
            m_OnItemDeletedDelegate = null;
            m_OnSelectionChangedDelegate = null;
        }
    }

    /// <summary>
    /// Class for managing the _DSWOODCAMTVEvents connection points.
    /// </summary>
    internal sealed class _DSWOODCAMTVEvents_EventProvider : _DSWOODCAMTVEvents_Event, System.IDisposable
    {

        /// <summary>
        /// Holds the connection point container that owns this connection point.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// The array of event sinks to notify for every event.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// The cached connection point method from the container.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Initialize the EventProvider.
        /// </summary>
        private void Init()
        {
            // Looks up the connection point for the IID built from the byte array below and starts
            // an empty sink list. Every add accessor calls this whenever m_ConnectionPoint is
            // null, including after the last removal or Dispose. It relies on the container still
            // being alive, because the weak reference's Target is cast and used directly.
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            System.Guid tmpIID = new System.Guid(new byte[] { 206, 70, 190, 255, 133, 82, 217, 74, 157, 231, 226, 180, 235, 239, 245, 121 });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            // Caching the connection point also marks the provider as initialized; every add
            // accessor and Dispose test this field.
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// OnDada Event.
        /// </summary>
        public event _DSWOODCAMTVEvents_OnDadaEventHandler OnDada
        {
            add
            {
                // All three add and remove accessors and Dispose lock the same provider instance.
                // As a result, Init, the sink list and the cached connection point are never
                // changed by two of them at once.
                lock (this)
                {
                    if ((m_ConnectionPoint == null))
                    {
                        // Lazy start: the COM lookup happens only when a handler is attached while
                        // no connection point is held.
                        Init();
                    }
                    SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = new SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper();
                    int tmpCookie = 0;
                    // Each handler gets its own sink and its own Advise call, so adding the same
                    // delegate twice registers two sinks and the source calls both. If Advise
                    // throws, the sink never reaches the list.
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                    tmpSink.m_dwCookie = tmpCookie;
                    // The delegate is assigned after Advise. Any callback that reaches the sink
                    // before this point is dropped by the sink's null check.
                    tmpSink.m_OnDadaDelegate = value;
                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    // Null when nothing was ever added or after the last sink was removed or
                    // Dispose ran. Removal then does nothing, as does removing a delegate that no
                    // sink holds.
                    if ((m_aEventSinkHelpers != null))
                    {
                        int tmpCnt = m_aEventSinkHelpers.Count;
                        // Linear scan over sinks of all three events; sinks made for the other two
                        // events have a null OnDada delegate and are skipped.
                        for (int tmpIndex = 0; (tmpIndex < tmpCnt); tmpIndex = (tmpIndex + 1))
                        {
                            SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = ((SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            if ((tmpSink.m_OnDadaDelegate != null))
                            {
                                // Delegate equality compares method and target. A second delegate
                                // created from the same method on the same object therefore finds
                                // the sink made for the first.
                                if ((tmpSink.m_OnDadaDelegate.Equals(value) == true))
                                {
                                    // Only the first matching sink is removed. If one delegate was
                                    // added twice, a single removal leaves one sink still advised.
                                    m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                    m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                    // tmpCnt is the count before RemoveAt, so 1 means the list
                                    // just became empty. For example, with one OnDada and one
                                    // OnItemDeleted sink, removing the OnDada handler sees tmpCnt
                                    // 2 and keeps the connection point. Removing the OnItemDeleted
                                    // handler next sees tmpCnt 1 and releases it.
                                    if ((tmpCnt == 1))
                                    {
                                        // Releasing the connection point and nulling both fields
                                        // returns the provider to its starting state, so the next
                                        // add calls Init again.
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                        m_ConnectionPoint = null;
                                        m_aEventSinkHelpers = null;
                                    }
                                    // Leaving at once is required. After RemoveAt the list is one
                                    // shorter than tmpCnt, or null if it held a single sink, and
                                    // continuing the loop would index past its end.
                                    break;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// OnItemDeleted Event.
        /// </summary>
        public event _DSWOODCAMTVEvents_OnItemDeletedEventHandler OnItemDeleted
        {
            add
            {
                lock (this)
                {
                    // Same lazy start as the OnDada add accessor.
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = new SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper();
                    int tmpCookie = 0;
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                    tmpSink.m_dwCookie = tmpCookie;
                    // Same steps as the OnDada add accessor, but the handler goes into the sink's
                    // OnItemDeleted field only.
                    tmpSink.m_OnItemDeletedDelegate = value;
                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    if ((m_aEventSinkHelpers != null))
                    {
                        // The count spans sinks of all three events, so the connection point is
                        // kept until no event has a handler left.
                        int tmpCnt = m_aEventSinkHelpers.Count;
                        for (int tmpIndex = 0; (tmpIndex < tmpCnt); tmpIndex = (tmpIndex + 1))
                        {
                            SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = ((SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            if ((tmpSink.m_OnItemDeletedDelegate != null))
                            {
                                // Matched on the OnItemDeleted field only; the first equal
                                // delegate is removed, then the loop ends.
                                if ((tmpSink.m_OnItemDeletedDelegate.Equals(value) == true))
                                {
                                    m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                    m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                    // Same release rule as for OnDada: only the removal that
                                    // empties the list frees the connection point.
                                    if ((tmpCnt == 1))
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
                }
            }
        }

        /// <summary>
        /// OnSelectionChanged Event.
        /// </summary>
        public event _DSWOODCAMTVEvents_OnSelectionChangedEventHandler OnSelectionChanged
        {
            add
            {
                lock (this)
                {
                    // Same lazy start as the other two add accessors.
                    if ((m_ConnectionPoint == null))
                    {
                        Init();
                    }
                    SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = new SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper();
                    int tmpCookie = 0;
                    m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                    tmpSink.m_dwCookie = tmpCookie;
                    // Same steps as the OnDada add accessor, but the handler goes into the sink's
                    // OnSelectionChanged field only.
                    tmpSink.m_OnSelectionChangedDelegate = value;
                    m_aEventSinkHelpers.Add(tmpSink);
                }
            }
            remove
            {
                lock (this)
                {
                    if ((m_aEventSinkHelpers != null))
                    {
                        // As in the other remove accessors, this count includes sinks for every
                        // event, not just OnSelectionChanged.
                        int tmpCnt = m_aEventSinkHelpers.Count;
                        for (int tmpIndex = 0; (tmpIndex < tmpCnt); tmpIndex = (tmpIndex + 1))
                        {
                            SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink = ((SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper)(m_aEventSinkHelpers[tmpIndex]));
                            if ((tmpSink.m_OnSelectionChangedDelegate != null))
                            {
                                if ((tmpSink.m_OnSelectionChangedDelegate.Equals(value) == true))
                                {
                                    m_aEventSinkHelpers.RemoveAt(tmpIndex);
                                    m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                                    // Same release rule: the connection point is freed only when
                                    // this removal empties the shared list.
                                    if ((tmpCnt == 1))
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
                }
            }
        }
        /// <summary>
        /// The cast throws InvalidCastException if container does not implement
        /// IConnectionPointContainer. Only a weak reference without resurrection tracking is kept,
        /// so the provider does not keep the COM object alive. No connection point is looked up
        /// until the first add.
        /// </summary>
        public _DSWOODCAMTVEvents_EventProvider(object container)
        {
            m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)), false);
        }

        /// <summary>
        /// Unadvises the sinks left, releases the connection point and suppresses finalization of the event provider.
        /// </summary>
        public void Dispose()
        {
            lock (this)
            {
                // When no handler is attached, there is nothing to release. A second Dispose finds
                // null here and does nothing.
                if ((m_ConnectionPoint != null))
                {
                    // Every remaining sink, whichever event it serves, is unadvised with its own
                    // cookie before the connection point is released.
                    foreach (SWOODCAMTVLib._DSWOODCAMTVEvents_SinkHelper tmpSink in m_aEventSinkHelpers)
                    {
                        m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            // Runs even when nothing was released in the block above.
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Managed view of a COM interface with one member. The runtime forwards each call to the COM
    /// object, matched by dispatch ID 1.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("259B23D0-CDD3-433E-9C6A-43303291559D")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4160)))]
    public interface ISWOODCAMTVMgr
    {

        /// <summary>
        /// Without PreserveSig, the runtime applies its usual mapping of failure HRESULTs to
        /// exceptions for this call.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnUserChanged();
    }

    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.ComSourceInterfacesAttribute("SWOODCAMTVLib._DSWOODCAMTVEvents\0\0")]
    [global::System.Runtime.InteropServices.GuidAttribute("B4D6432D-B0AC-4B98-A219-626452D70E1F")]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(34)))]
    public partial class SWOODCAMTVClass : _DSWOODCAMTV, SWOODCAMTV, _DSWOODCAMTVEvents_Event
    {

        /// <summary>
        /// The class is created through COM by its GUID and names _DSWOODCAMTVEvents as its event
        /// source. Its extern members run no managed code; the runtime dispatches each one to the
        /// COM object by its DispId. Unlike OnUserChanged, these members carry PreserveSig, so the
        /// HRESULT-to-exception mapping is not applied to them.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void OnChange();

        /// <summary>
        /// The declaration order of these members differs from their dispatch IDs (3, 5, 4, 6, 7).
        /// Calls are routed by the ID, not by position.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void SimulerPhase();

        /// <summary>
        /// The argument is marshaled as an IDispatch pointer, so it must be an object the runtime
        /// can expose through IDispatch.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void SetDualCtrl([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pDispDual);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void UpdateToolBar();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern void RepaintTreeView();

        /// <summary>
        /// -552 is the standard OLE dispatch ID for showing a control's About box.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-552)]
        public virtual extern void AboutBox();
    }

    /// <summary>
    /// COM manager class created by its GUID. OnUserChanged reaches the object through dispatch ID
    /// 1, the same ID that ISWOODCAMTVMgr declares.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("41C35F88-9AD1-4D84-84E3-7959D3945D20")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class SWOODCAMTVMgrClass : ISWOODCAMTVMgr, SWOODCAMTVMgr
    {

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void OnUserChanged();
    }

    /// <summary>
    /// A pure dispatch interface: every call goes through IDispatch by DispId. The IDs here match
    /// those on SWOODCAMTVClass, member for member.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4112)))]
    [global::System.Runtime.InteropServices.GuidAttribute("898AF089-C2F9-40F8-B36B-1D19D7B4CDAC")]
    public interface _DSWOODCAMTV
    {

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnChange();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        void SimulerPhase();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        void SetDualCtrl([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pDispDual);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        void UpdateToolBar();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        void RepaintTreeView();

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-552)]
        void AboutBox();
    }

    /// <summary>
    /// The outgoing dispatch interface. The COM object calls it on each sink advised at the
    /// connection point, and the sink helper implements it. Incoming DispIds 1, 2 and 3 map to the
    /// three methods below.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.InterfaceTypeAttribute(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4096)))]
    [global::System.Runtime.InteropServices.GuidAttribute("FFBE46CE-5285-4AD9-9DE7-E2B4EBEFF579")]
    public interface _DSWOODCAMTVEvents
    {

        /// <summary>
        /// The index is the only data an event carries; the sink hands it unchanged to the
        /// subscribed delegate.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnDada(int Index);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnItemDeleted(int Index);

        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnSelectionChanged(int Index);
    }

    /// <summary>
    /// Delegate declaration for the OnDada event.
    /// </summary>
    /// <param name="Index">An int parameter.</param>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSWOODCAMTVEvents_OnDadaEventHandler(int Index);

    /// <summary>
    /// Delegate declaration for the OnItemDeleted event.
    /// </summary>
    /// <param name="Index">An int parameter.</param>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSWOODCAMTVEvents_OnItemDeletedEventHandler(int Index);

    /// <summary>
    /// Delegate declaration for the OnSelectionChanged event.
    /// </summary>
    /// <param name="Index">An int parameter.</param>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSWOODCAMTVEvents_OnSelectionChangedEventHandler(int Index);
}

#pragma warning restore 1591
