namespace IxtaRio
{
    /// <summary>
    /// Model view wrapper, as created from CEFI_SWModelViewClass
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("6C043BD7-DA26-475E-AB69-F68F30CACA90")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CEFI_SWModelViewClass))]
    public interface CEFI_SWModelView : global::IxtaRio.IEFI_SWModelView
    {
    }
}
