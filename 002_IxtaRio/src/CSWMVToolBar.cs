namespace IxtaRio
{
    /// <summary>
    /// Tool bar, as created from CSWMVToolBarClass, with its event source
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("ECA7B7DB-7318-469E-9CC3-56FF4E5FDC5F")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVToolBarClass))]
    public interface CSWMVToolBar : global::IxtaRio.ISWMVToolBar, global::IxtaRio._ISWMVToolBarEvents_Event
    {
    }
}
