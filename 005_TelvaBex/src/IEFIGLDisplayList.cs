/*
 * Declares a COM interface through which managed code drives an unmanaged display-list object.
 * Members have no managed body because the runtime forwards each call to the native
 * implementation.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("91BBFBD4-E8F8-46AB-9666-92F67A4D271C")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIGLDisplayList {
        /// <summary>
        /// The argument is marshaled as an IDispatch pointer, so it must be a COM-visible object.
        /// The bool result comes from the native side.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Add([In] [MarshalAs(UnmanagedType.IDispatch)] object pObject);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        bool Remove([In] [MarshalAs(UnmanagedType.IDispatch)] object pObject);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
    }
}
