/*
 * Declares a dual, non-extensible COM interface to an unmanaged medial-axis component. An object
 * is handed in, the Voronoi and medial-axis steps take numeric parameters, and polylines are read
 * back.
 */
namespace TelvaBex {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    [ComImport]
    [Guid("817CF084-F75C-4455-9784-2F396B617C55")]
    [TypeLibType((TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable))]
    public interface IEFIMedialAxis {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ComputeVoronoi(double density);
        
        /// <summary>
        /// The input crosses as an IDispatch pointer, so it must be COM-visible.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Initialize([In] [MarshalAs(UnmanagedType.IDispatch)] object pObject);
        
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ComputeMedialAxis(double Tolerance, double MaxCornerAngle);
        
        /// <summary>
        /// The polylines come back as a VARIANT boxed into object, which callers must unpack.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object GetMedialAxisPLines();
    }
}
