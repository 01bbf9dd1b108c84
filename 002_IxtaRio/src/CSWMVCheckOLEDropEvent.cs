namespace IxtaRio
{
    /// <summary>
    /// OLE drop check event, as created from CSWMVCheckOLEDropEventClass. The IID of its default
    /// interface is not known here, so it is not a ComImport type
    /// </summary>
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVCheckOLEDropEventClass))]
    public interface CSWMVCheckOLEDropEvent : global::IxtaRio.ISWMVOLEDropEvent
    {
    }
}
