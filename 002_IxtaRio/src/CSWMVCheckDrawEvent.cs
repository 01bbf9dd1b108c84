namespace IxtaRio
{
    /// <summary>
    /// Redraw check request passed to CheckDrawObject. Its IID and members are not known here
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface CSWMVCheckDrawEvent
    {
    }
}
