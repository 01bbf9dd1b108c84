/*
 * Declares a dual COM interface to an unmanaged transform attribute that can be switched on and
 * off and given a transform.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("08A6919A-4E44-4CC6-AB9A-E2B1003571BB")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIGLTransformAttribut {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Enable();
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Disable();
        
        /// <summary>
        /// The transform is marshaled as a VARIANT, so only the native side decides which shapes it
        /// accepts.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void setXForm([In] [MarshalAs(UnmanagedType.Struct)] object XF);
    }
}
