namespace IxtaRio
{
    /// <summary>
    /// Event passed to ProcessEvent on overlay objects. Its IID and members are not known here
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVObjectEvent
    {
    }
}
