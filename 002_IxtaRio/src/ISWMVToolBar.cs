/*
 * Defines the dual COM interface for setting and reading a toolbar's grid size and each button's
 * checked state and checked picture; CSWMVToolBarClass implements it and forwards each call to the
 * COM object.
 */
namespace IxtaRio
{
    /// <summary>
    /// With no InterfaceType attribute the interface is treated as dual, so its vtable slots follow
    /// IDispatch's and match declaration order. Reordering, inserting or removing members here
    /// shifts every later slot and sends calls to the wrong native method.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("ECA7B7DB-7318-469E-9CC3-56FF4E5FDC5F")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVToolBar
    {
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void SetToolBarSize([global::System.Runtime.InteropServices.In] int NbRows, [global::System.Runtime.InteropServices.In] int NbColumns);
        
        /// <summary>
        /// Checked is an indexed property exposed as a get_/set_ method pair. Both halves use
        /// DispId 4 and take the button index first, and set_Checked takes the new value last.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        bool get_Checked([global::System.Runtime.InteropServices.In] int index);
        
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        void set_Checked([global::System.Runtime.InteropServices.In] int index, [global::System.Runtime.InteropServices.In] bool pVal);
        
        /// <summary>
        /// CheckedPicture follows the same indexed pattern under DispId 5, with the picture
        /// marshaled as an IDispatch pointer in both directions.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_CheckedPicture([global::System.Runtime.InteropServices.In] int index);
        
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        void set_CheckedPicture([global::System.Runtime.InteropServices.In] int index, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pVal);
    }
}
