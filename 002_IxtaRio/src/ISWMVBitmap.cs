namespace IxtaRio
{
    /// <summary>
    /// Bitmap object (Bitmap with transparent color and possibly a mask)
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("5352AD9C-CE46-445B-8B0C-9E2224E0D14A")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVBitmap
    {
        /// <summary>
        /// SetPosition (X,Y,Z) of the bitmap
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setPosition([global::System.Runtime.InteropServices.In] double X, [global::System.Runtime.InteropServices.In] double Y, [global::System.Runtime.InteropServices.In] double Z);
    
        /// <summary>
        /// SetTransparentColor (RGB) of the bitmap
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(3)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setTransparentColor([global::System.Runtime.InteropServices.In] int R, [global::System.Runtime.InteropServices.In] int G, [global::System.Runtime.InteropServices.In] int B);
    
        /// <summary>
        /// SetOrigine of the bitmap
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setOrigine([global::System.Runtime.InteropServices.In] double X, [global::System.Runtime.InteropServices.In] double Y);
    
        /// <summary>
        /// Returns a copy of the Bitmap
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(8)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object Copie();
    
        /// <summary>
        /// Retrieve position of the bitmap
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(9)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetPosition([global::System.Runtime.InteropServices.In] ref double X, [global::System.Runtime.InteropServices.In] ref double Y, [global::System.Runtime.InteropServices.In] ref double Z);
    }
}
