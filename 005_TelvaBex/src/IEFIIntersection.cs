/*
 * Declares a dual COM interface exposing one read-only integer, Type, which is fetched from the
 * unmanaged object under DispId 1 on each read.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("4871B3B7-522F-47F7-A3AE-9E29FDE9C58D")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIIntersection {
        [DispId(1)]
        int Type {
            [DispId(1)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
        }
    }
}
