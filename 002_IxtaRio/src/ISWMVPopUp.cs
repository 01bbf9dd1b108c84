namespace IxtaRio
{
    
    
    /// <summary>
    /// popup menu class for ModelView popups
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("E796A8FE-C89D-4B8E-8530-A243C045FEA5")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVPopUp
    {
        /// <summary>
        /// Add a menu item to the pop up
        /// </summary>
        /// <param name="ID">ID of the item</param>
        /// <param name="Text">text of the item</param>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AppendMenuItem([global::System.Runtime.InteropServices.In] int ID, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IUnknown)] object pIPicture);
    
        /// <summary>
        /// append a separator to the pop up
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(3)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AppendSeparator();
    
        /// <summary>
        /// Add a menu item to the pop up with picture as a hbitmap
        /// </summary>
        /// <param name="ID">ID of the item</param>
        /// <param name="Text">text of the item</param>
        /// <param name="hbitmap">bitmap of the item</param>
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool AppendMenuItem2([global::System.Runtime.InteropServices.In] int ID, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [global::System.Runtime.InteropServices.In] int hbitmap);
    
        /// <summary>
        /// Change a menu item text
        /// </summary>
        /// <param name="ID">ID of the item</param>
        /// <param name="NewText">new text of the item</param>
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ChangeMenuItemText([global::System.Runtime.InteropServices.In] int ID, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string NewText);
    
        /// <summary>
        /// Disable a menu item
        /// </summary>
        /// <param name="ID">ID of the item</param>
        [global::System.Runtime.InteropServices.DispId(6)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DisableMenuItem([global::System.Runtime.InteropServices.In] int ID);
    
        /// <summary>
        /// Enable a menu item
        /// </summary>
        /// <param name="ID">ID of the item</param>
        [global::System.Runtime.InteropServices.DispId(7)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool EnableMenuItem([global::System.Runtime.InteropServices.In] int ID);
    
        /// <summary>
        /// Change a menu item Bitmap
        /// </summary>
        /// <param name="ID">ID of the item</param>
        /// <param name="hbitmap">new bitmap</param>
        [global::System.Runtime.InteropServices.DispId(8)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ChangeMenuItemBitmap([global::System.Runtime.InteropServices.In] int ID, [global::System.Runtime.InteropServices.In] int hbitmap);
    }
}
