namespace TelvaBex
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the class id used at creation, so changing it binds the class to a different COM
    /// object or makes creation fail. ClassInterface None means no class interface is generated, so
    /// members are reached through the listed interfaces.
    /// </summary>
    [ComImport, Guid("C12D3D6C-2CE5-4FCB-9686-37D1F4B79852"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class ELVENOMedialAxisClass : IEFIMedialAxis, ELVENOMedialAxis
    {
        /// <summary>
        /// DispId values name each member in the dispatch interface and need not follow source
        /// order; renumbering them would send calls to different native members.
        /// </summary>
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ComputeVoronoi(double density);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ComputeMedialAxis(double Tolerance, double MaxCornerAngle);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetMedialAxisPLines();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Initialize([MarshalAs(UnmanagedType.IDispatch)] object pObject);
    }

    [ComImport, Guid("36A6FB5F-C297-42A7-8B4E-1E3D9DD01D8C"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
    public class EFIGLDisplayListClass : IEFIGLDisplayList, EFIGLDisplayList
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Add([MarshalAs(UnmanagedType.IDispatch)] object pObject);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool Remove([MarshalAs(UnmanagedType.IDispatch)] object pObject);
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("5DE4AC6E-9B5D-48E7-A498-3AC9A4650177")]
    public class EFIGLTransformAttributClass : IEFIGLTransformAttribut, EFIGLTransformAttribut
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Enable();
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Disable();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void setXForm([MarshalAs(UnmanagedType.Struct)] object XF);
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("17005D06-24A4-468A-81BB-0B82115E50E5")]
    public class ELVENOHeightMapClass : IEFIHeightMap, ELVENOHeightMap
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Clear();
    }

    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("22D63435-273E-4FBF-84D5-9AD13710253E"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class EFIGLToolClass : IEFIGLTool, EFIGLTool
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void GlClear();
        /// <summary>
        /// The property has only a getter, and its value comes back as a VARIANT unpacked into an
        /// object.
        /// </summary>
        public virtual extern object ViewPort { [MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Struct)] get; }
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("355BB17B-BC3B-47AE-BE06-6F69CB5978E7")]
    public class EFIGLMeshAttributClass : IEFIGLMeshAttribut, EFIGLMeshAttribut
    {
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Disable();
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Enable();
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void InitMaterial([MarshalAs(UnmanagedType.Struct)] object VMat);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetMaterial();
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("491557B7-4809-4EAB-BBF2-1331D00DFCF1"), ClassInterface(ClassInterfaceType.None)]
    public class EFIGL2DAttributClass : IEFIGL2DAttribut, EFIGL2DAttribut, IEFIAttribut
    {
        [DispId(1), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void setColor(double R, double g, double b, double alpha);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void setStipple(int factor, int pattern);
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Enable();
        [DispId(5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void Disable();
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern short Egale([MarshalAs(UnmanagedType.Interface)] EFIGL2DAttribut Att);
        [DispId(9), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void getColor(ref double R, ref double g, ref double b, ref double alpha);
        [DispId(11), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void getStipple(ref int factor, ref int pattern);
        [DispId(13), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void setColor255(int R, int g, int b, int A);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        public virtual extern IEFIAttribut Copie();
    }

    [ComImport, Guid("91C81845-3AEA-4089-A56A-B205CF645BEA"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ELVENOIntersectionPointClass : IEFIIntersectionPoint, ELVENOIntersectionPoint
    {
        [DispId(4), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void setPoint(double X, double Y, double Z);
    }
}
