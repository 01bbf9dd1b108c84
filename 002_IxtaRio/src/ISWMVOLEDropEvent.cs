namespace IxtaRio
{
    /// <summary>
    /// OLE drop event passed to ProcessOLEDropEvent. Its IID and members are not known here
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVOLEDropEvent
    {
    }
}
