namespace IxtaRio
{
    /// <summary>
    /// Database drop check event, as created from CSWMVCheckDBDropEventClass. The IID of its default
    /// interface is not known here, so it is not a ComImport type
    /// </summary>
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVCheckDBDropEventClass))]
    public interface CSWMVCheckDBDropEvent : global::IxtaRio.ISWMVDBDropEvent
    {
    }
}
