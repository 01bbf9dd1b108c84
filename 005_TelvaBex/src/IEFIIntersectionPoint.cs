/*
 * Declares a dual COM interface whose one method passes three doubles, X, Y and Z, to an unmanaged
 * intersection-point object.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("D824AE34-BA9B-4DF0-81E4-AF34D715E90D")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIIntersectionPoint {
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void setPoint(double X, double Y, double Z);
    }
}
