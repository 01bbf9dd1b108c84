/*
 * Declares a one-method dual COM interface whose Clear call goes to an unmanaged height-map object
 * under DispId 1.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("7D13C3AD-952A-4B47-83EA-60809E738931")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIHeightMap {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Clear();
    }
}
