namespace IxtaRio
{
    /// <summary>
    /// Event source of _ISWMVCotationEvents; subscriptions go through _ISWMVCotationEvents_EventProvider.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterface(typeof(global::IxtaRio._ISWMVCotationEvents), typeof(global::IxtaRio._ISWMVCotationEvents_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public interface _ISWMVCotationEvents_Event
    {
    }
}
