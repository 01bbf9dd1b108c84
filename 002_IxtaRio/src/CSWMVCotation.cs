namespace IxtaRio
{
    /// <summary>
    /// 3D dimension, as created from CSWMVCotationClass, with its event source
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("DA0E22D2-AC89-4AFA-884A-DC3C41C43D2F")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVCotationClass))]
    public interface CSWMVCotation : global::IxtaRio.ISWMVCotation, global::IxtaRio._ISWMVCotationEvents_Event
    {
    }
}
