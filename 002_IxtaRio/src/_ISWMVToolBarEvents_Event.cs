namespace IxtaRio
{
    /// <summary>
    /// Event source of _ISWMVToolBarEvents; subscriptions go through _ISWMVToolBarEvents_EventProvider.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterface(typeof(global::IxtaRio._ISWMVToolBarEvents), typeof(global::IxtaRio._ISWMVToolBarEvents_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public interface _ISWMVToolBarEvents_Event
    {
    }
}
