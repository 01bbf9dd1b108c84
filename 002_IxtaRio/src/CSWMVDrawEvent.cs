namespace IxtaRio
{
    /// <summary>
    /// Redraw request passed to DrawObject. Its IID and members are not known here
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface CSWMVDrawEvent
    {
    }
}
