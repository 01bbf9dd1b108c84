namespace IxtaRio
{
    /// <summary>
    /// Object check event, as created from CSWMVObjectCheckEventClass. The IID of its default
    /// interface is not known here, so it is not a ComImport type
    /// </summary>
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVObjectCheckEventClass))]
    public interface CSWMVObjectCheckEvent : global::IxtaRio.ISWMVObjectEvent
    {
    }
}
