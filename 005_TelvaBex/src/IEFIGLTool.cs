/*
 * Declares a dual, non-extensible COM interface to an unmanaged tool that exposes a read-only
 * viewport value and a clear call.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("6A2AB394-53F6-43DA-AAB4-D6AAC621C7B9")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIGLTool {
        object ViewPort {
            // The viewport arrives as a VARIANT boxed into object, so callers must unpack it
            // themselves.
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
        }
        
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void GlClear();
    }
}
