namespace IxtaRio
{
    /// <summary>
    /// Model view manager, as created from CEFI_SWModelViewMgrClass
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("63DF8746-5550-4AB9-800A-25A7B3D40E4A")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CEFI_SWModelViewMgrClass))]
    public interface CEFI_SWModelViewMgr : global::IxtaRio.IEFI_SWModelViewMgr
    {
    }
}
