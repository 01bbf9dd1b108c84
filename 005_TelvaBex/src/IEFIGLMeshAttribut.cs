/*
 * Declares a dual COM interface to an unmanaged mesh attribute, with enable and disable switches
 * and a material setter and getter.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("33E97CF1-10D1-446D-9D37-25634D0A0483")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIGLMeshAttribut {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Enable();
        
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Disable();
        
        /// <summary>
        /// The material crosses the boundary as a VARIANT, and GetMaterial returns one the same
        /// way.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void InitMaterial([In] [MarshalAs(UnmanagedType.Struct)] object VMat);
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetMaterial();
    }
}
