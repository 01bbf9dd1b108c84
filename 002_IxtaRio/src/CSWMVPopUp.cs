namespace IxtaRio
{
    /// <summary>
    /// Popup menu, as returned by CEFI_SWModelViewMgrClass.CreatePopUp and GetPopUp
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("E796A8FE-C89D-4B8E-8530-A243C045FEA5")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVPopUpClass))]
    public interface CSWMVPopUp : global::IxtaRio.ISWMVPopUp
    {
    }
}
