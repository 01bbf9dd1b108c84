namespace IxtaRio
{
    /// <summary>
    /// Bitmap object, as created from CSWMVBitmapClass
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("5352AD9C-CE46-445B-8B0C-9E2224E0D14A")]
    [global::System.Runtime.InteropServices.CoClass(typeof(global::IxtaRio.CSWMVBitmapClass))]
    public interface CSWMVBitmap : global::IxtaRio.ISWMVBitmap
    {
    }
}
