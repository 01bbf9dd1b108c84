/*
 * Declares the coclass interfaces of a tree-view control and of its manager, plus the event
 * interface that ties the control's three events to its class. Warning 1591, which reports missing
 * XML comments, is turned off for the whole file. SWOODCAMTV and SWOODCAMTVMgr are ComImport
 * interfaces with a CoClass, so `new` on either one creates SWOODCAMTVClass or SWOODCAMTVMgrClass.
 */
#pragma warning disable 1591

namespace SWOODCAMTVLib
{

    /// <summary>
    /// Coclass interface of the tree-view control: its dispatch interface together with its events.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("898AF089-C2F9-40F8-B36B-1D19D7B4CDAC")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(SWOODCAMTVClass))]
    public interface SWOODCAMTV : _DSWOODCAMTV, _DSWOODCAMTVEvents_Event
    {
    }

    /// <summary>
    /// Coclass interface of the manager: it adds nothing to ISWOODCAMTVMgr and only ties it to
    /// SWOODCAMTVMgrClass.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("259B23D0-CDD3-433E-9C6A-43303291559D")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(SWOODCAMTVMgrClass))]
    public interface SWOODCAMTVMgr : ISWOODCAMTVMgr
    {
    }

    /// <summary>
    /// Events of _DSWOODCAMTVEvents. Adding or removing a handler goes through
    /// _DSWOODCAMTVEvents_EventProvider, which advises one sink per handler.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_DSWOODCAMTVEvents), typeof(_DSWOODCAMTVEvents_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public interface _DSWOODCAMTVEvents_Event
    {

        event _DSWOODCAMTVEvents_OnDadaEventHandler OnDada;

        event _DSWOODCAMTVEvents_OnItemDeletedEventHandler OnItemDeleted;

        event _DSWOODCAMTVEvents_OnSelectionChangedEventHandler OnSelectionChanged;
    }

    public partial class SWOODCAMTVClass
    {

        /// <summary>
        /// The class declares the same three events as extern, with no accessor bodies written
        /// here.
        /// </summary>
        public virtual extern event _DSWOODCAMTVEvents_OnDadaEventHandler OnDada;

        public virtual extern event _DSWOODCAMTVEvents_OnItemDeletedEventHandler OnItemDeleted;

        public virtual extern event _DSWOODCAMTVEvents_OnSelectionChangedEventHandler OnSelectionChanged;
    }
}

#pragma warning restore 1591
