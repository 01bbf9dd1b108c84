/*
 * Declares the managed proxy for a COM class whose CLSID is given in the Guid attribute.
 * Constructing an ElsaLinClass with new asks COM to create that class, and every member is an
 * extern stub that the runtime forwards to the native object through the IElsaLin and ElsaLin
 * interfaces. Arguments cross as COM types: strings as BSTR, object parameters as VARIANT, pBody
 * as an IDispatch pointer, and ElsaLin values as interface pointers. The class has no fields, so
 * all state sits in the native object, and every call through one instance acts on that single
 * object. An error HRESULT surfaces as a managed exception, because no member uses PreserveSig.
 */
namespace TelvaBex
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;
    
    
    /// <summary>
    /// The Guid is the CLSID COM receives when this class is constructed. ComImport marks the type
    /// as implemented outside managed code, which is why it has no fields and its members have no
    /// bodies. ClassInterfaceType.None means no extra class interface is generated, so callers
    /// reach these members only through the interfaces listed on the class. If no class is
    /// registered under this Guid, construction throws a COMException.
    /// </summary>
    [Guid("5D7D6A06-BCA1-47EC-A95B-C6D3BFE06967")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport()]
    public class ElsaLinClass : IElsaLin, ElsaLin
    {
        
        /// <summary>
        /// Every member below has the same shape: virtual extern, with InternalCall and
        /// MethodCodeType.Runtime, so the runtime supplies the body and forwards the call. The
        /// DispId is the number that late-bound IDispatch callers use; the numbers run from 1 to 75
        /// in declaration order, and renumbering any of them breaks those callers. pBody must
        /// expose IDispatch, because it is marshaled as that pointer. A bool result in COM interop
        /// is a VARIANT_BOOL by default.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LoadSWBody([MarshalAs(UnmanagedType.IDispatch)] object pBody, double curveError, double curveAngleError, double surfaceError, double surfaceAngleError);
        
        /// <summary>
        /// Takes the same first five arguments as LoadSWBody, plus two widths, an int matchType and
        /// a bool flag. The values matchType accepts are defined by the native side.
        /// </summary>
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool LoadSWBodyAdvanced([MarshalAs(UnmanagedType.IDispatch)] object pBody, double curveError, double curveAngleError, double surfaceError, double surfaceAngleError, double minFacetWidth, double maxFacetWidth, int matchType, bool highQuality);
        
        /// <summary>
        /// The file name crosses as a BSTR, so a C# null arrives as a null BSTR. With a void
        /// return, failure can show only as an exception raised from an error HRESULT.
        /// </summary>
        [DispId(3)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Load([MarshalAs(UnmanagedType.BStr)] string filename);
        
        /// <summary>
        /// Marshaled the same way as Load: one BSTR in and no result, so errors appear only as
        /// exceptions.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Save([MarshalAs(UnmanagedType.BStr)] string filename);
        
        /// <summary>
        /// The result is an interface pointer wrapped in a runtime-callable wrapper typed as
        /// ElsaLin, not ElsaLinClass, so callers reach its members through that interface.
        /// </summary>
        [DispId(5)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern ElsaLin copy();
        
        /// <summary>
        /// Takes no arguments and returns nothing. Any change it makes lands in the native object,
        /// which every reference to this instance shares.
        /// </summary>
        [DispId(6)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        
        /// <summary>
        /// The color is four doubles passed by value, in Red, Green, Blue, alpha order. Any range
        /// check happens natively, and short of an exception the bool result is the only success
        /// signal.
        /// </summary>
        [DispId(7)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetDefaultMaterial(double Red, double Green, double Blue, double alpha);
        
        /// <summary>
        /// faceIdx is a plain int passed by value, with no range check on the managed side; any
        /// bounds rule lives in the native object.
        /// </summary>
        [DispId(8)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetFaceMaterial(int faceIdx, double Red, double Green, double Blue, double alpha);
        
        /// <summary>
        /// Both arguments are VARIANTs passed by reference, so C# callers must hold them in
        /// variables of type object. For example, object idx = new int[] { 3, 7 }; is sent as a
        /// SAFEARRAY of VT_I4. Because the parameters are ref, the native side may replace either
        /// variable's contents on return.
        /// </summary>
        [DispId(9)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetFacesMaterials([MarshalAs(UnmanagedType.Struct)] ref object facedIdxs, [MarshalAs(UnmanagedType.Struct)] ref object material);
        
        /// <summary>
        /// Takes the same index VARIANT as SetFacesMaterials, but a single color as four doubles
        /// instead of a second VARIANT.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetFacesMaterial([MarshalAs(UnmanagedType.Struct)] ref object facedIdxs, double Red, double Green, double Blue, double alpha);
        
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveFaceMaterial(int faceIdx);
        
        /// <summary>
        /// The parameter is spelled facesIdxs here, while the setters use facedIdxs; callers using
        /// named arguments must match each spelling exactly.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveFacesMaterial([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs);
        
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveMaterials();
        
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool HasFaceMaterial(int faceIdx);
        
        /// <summary>
        /// The four color values come back only through out parameters, separate from the bool
        /// result. What they hold when the result is false is decided natively.
        /// </summary>
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceMaterial(int faceIdx, out double Red, out double Green, out double Blue, out double alpha);
        
        /// <summary>
        /// Line styles add a width and a DepthTest flag to the four color doubles. By default the
        /// flag crosses as a VARIANT_BOOL.
        /// </summary>
        [DispId(16)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetDefaultLineStyle(double Red, double Green, double Blue, double alpha, double width, bool DepthTest);
        
        [DispId(17)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetEdgeLineStyle(int edgeIdx, double Red, double Green, double Blue, double alpha, double width, bool DepthTest);
        
        /// <summary>
        /// Like SetFacesMaterials, this takes two ref VARIANTs, so both must be object variables.
        /// The layout the native side expects inside lineStyle is not set by this declaration.
        /// </summary>
        [DispId(18)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetEdgesLineStyles([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs, [MarshalAs(UnmanagedType.Struct)] ref object lineStyle);
        
        [DispId(19)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetEdgesLineStyle([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs, double Red, double Green, double Blue, double alpha, double width, bool DepthTest);
        
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveEdgeLineStyle(int edgeIdx);
        
        [DispId(21)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveEdgesLineStyle([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs);
        
        [DispId(22)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool RemoveLineStyles();
        
        [DispId(23)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool HasEdgeLineStyle(int edgeIdx);
        
        /// <summary>
        /// Returns six values through out parameters, in the same order SetEdgeLineStyle takes
        /// them, so a style read here can be passed straight back.
        /// </summary>
        [DispId(24)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeLineStyle(int edgeIdx, out double Red, out double Green, out double Blue, out double alpha, out double width, out bool DepthTest);
        
        /// <summary>
        /// Takes a bare int whose accepted values are defined by the native object.
        /// </summary>
        [DispId(25)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool SetDisplayStyle(int displayStyle);
        
        [DispId(26)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetDisplayStyle();
        
        /// <summary>
        /// The draw toggles that follow return nothing, and IsDrawSilhouhetteEnabled is the only
        /// query among them. Late-bound callers can look members up by name, so the names must keep
        /// their exact spelling.
        /// </summary>
        [DispId(27)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void EnableDrawMeshMaterials();
        
        [DispId(28)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void DisableDrawMeshMaterials();
        
        [DispId(29)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void EnableDrawSilhouette();
        
        [DispId(30)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void DisableDrawSilhouhette();
        
        [DispId(31)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool IsDrawSilhouhetteEnabled();
        
        /// <summary>
        /// Takes no arguments and returns a bool, as does IsRayIntersectionAccelerationComputed
        /// below.
        /// </summary>
        [DispId(32)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ComputeRayIntersectionAcceleration();
        
        [DispId(33)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool IsRayIntersectionAccelerationComputed();
        
        /// <summary>
        /// rayOrigin and rayDirection are ref VARIANTs. For example, object o = new double[] { 0,
        /// 0, 0 }; is sent as a SAFEARRAY of VT_R8. The results come back through three out
        /// parameters, and the intersects flag among them is separate from the bool return.
        /// </summary>
        [DispId(34)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ClosestIntersectFaces([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, out bool intersects, out int intersectedFaceIdx, out double intersectCoordinate);
        
        /// <summary>
        /// Adds a radius passed by value before the out parameters; otherwise it is marshaled
        /// exactly like ClosestIntersectFaces.
        /// </summary>
        [DispId(35)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ClosestIntersectEdges([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, double radius, out bool intersects, out int intersectedEdgeIdx, out double intersectCoordinate);
        
        /// <summary>
        /// This and the counters after it take no arguments and return plain ints.
        /// </summary>
        [DispId(36)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumFaces();
        
        [DispId(37)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumEdges();
        
        [DispId(38)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumNodes();
        
        [DispId(39)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumTriangles();
        
        [DispId(40)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumFins();
        
        [DispId(41)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int NumVertices();
        
        /// <summary>
        /// The index list comes back as an out VARIANT. The caller receives whatever array type the
        /// native side stored, such as int[] for a SAFEARRAY of VT_I4, and must cast it.
        /// </summary>
        [DispId(42)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceEdges(int faceIdx, [MarshalAs(UnmanagedType.Struct)] out object faceEdgesIdxs);
        
        /// <summary>
        /// The two indices come back as separate out ints rather than as an array VARIANT.
        /// </summary>
        [DispId(43)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeFaces(int edgeIdx, out int edgeFirstFaceIdx, out int edgeSecondFaceIdx);
        
        [DispId(44)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeNodes(int edgeIdx, out int edgeFirstNodeIdx, out int edgeSecondNodeIdx);
        
        [DispId(45)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetNodeEdges(int nodeIdx, [MarshalAs(UnmanagedType.Struct)] out object nodeEdgesIdxs);
        
        /// <summary>
        /// nthRing and withPreviousRings pass by value. The result is an out VARIANT that needs a
        /// cast, as with GetFaceEdges.
        /// </summary>
        [DispId(46)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceRing(int faceIdx, int nthRing, bool withPreviousRings, [MarshalAs(UnmanagedType.Struct)] out object ringFacesIdxs);
        
        /// <summary>
        /// Mixes a ref VARIANT input with an out VARIANT result. The input must be an object
        /// variable, and the call may rewrite it.
        /// </summary>
        [DispId(47)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFacesRing([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs, int nthRing, bool withPreviousRings, [MarshalAs(UnmanagedType.Struct)] out object ringFacesIdxs);
        
        [DispId(48)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFacesBoundaryEdges([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs, [MarshalAs(UnmanagedType.Struct)] out object boundaryEdgesIdxs);
        
        /// <summary>
        /// GetFaceNumLoops and GetFaceLoop are separate round trips. A count read first can differ
        /// from the native state at the second call if the object is changed in between.
        /// </summary>
        [DispId(49)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetFaceNumLoops(int faceIdx);
        
        [DispId(50)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceLoop(int faceIdx, int faceLoopIdx, [MarshalAs(UnmanagedType.Struct)] out object faceLoopEdgesIdxs);
        
        [DispId(51)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern int GetEdgeNumLoops(int edgeIdx);
        
        [DispId(52)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeLoop(int edgeIdx, int edgeLoopIdx, [MarshalAs(UnmanagedType.Struct)] out object edgeLoopEdgesIdxs);
        
        [DispId(53)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceEdgeLoop(int faceIdx, int edgeIdx, [MarshalAs(UnmanagedType.Struct)] out object faceEdgeLoopEdgesIdxs);
        
        /// <summary>
        /// boundaryEdgesIdxs is a ref VARIANT input, while the faces come back in an out VARIANT.
        /// </summary>
        [DispId(54)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetFaceComponent(int faceIdx, [MarshalAs(UnmanagedType.Struct)] ref object boundaryEdgesIdxs, [MarshalAs(UnmanagedType.Struct)] out object faceComponentFacesIdxs);
        
        /// <summary>
        /// Tolerance is a double passed by value; the result arrives in an out VARIANT like the
        /// other index lists.
        /// </summary>
        [DispId(55)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeTangentComponent(int edgeIdx, double Tolerance, [MarshalAs(UnmanagedType.Struct)] out object edgeTangentEdgesIdxs);
        
        /// <summary>
        /// Takes one ref VARIANT of indices and answers only with the bool result.
        /// </summary>
        [DispId(56)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool IsLoop([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs);
        
        /// <summary>
        /// PMin and PMax both come back as out VARIANTs, and each needs a cast to whatever array
        /// type the native side returns.
        /// </summary>
        [DispId(57)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetBoundingBox([MarshalAs(UnmanagedType.Struct)] out object PMin, [MarshalAs(UnmanagedType.Struct)] out object PMax);
        
        /// <summary>
        /// The coordinates come back as three separate out doubles rather than one VARIANT.
        /// </summary>
        [DispId(58)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetNodePosition(int nodeIdx, out double X, out double Y, out double Z);
        
        [DispId(59)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool GetEdgeDirection(int edgeIdx, int nodeIdx, out double X, out double Y, out double Z);
        
        /// <summary>
        /// translation is a ref VARIANT. For example, object t = new double[] { 1, 0, 0 }; reaches
        /// the native side as a SAFEARRAY of VT_R8.
        /// </summary>
        [DispId(60)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Translate([MarshalAs(UnmanagedType.Struct)] ref object translation);
        
        /// <summary>
        /// The three angles are plain doubles; their unit and order of application are decided
        /// natively.
        /// </summary>
        [DispId(61)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Rotate(double precession, double nutation, double spin);
        
        /// <summary>
        /// Takes one factor per axis by value, while ScaleUniform below takes a single factor.
        /// </summary>
        [DispId(62)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Scale(double scaleX, double scaleY, double scaleZ);
        
        [DispId(63)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ScaleUniform(double Scale);
        
        /// <summary>
        /// XForm is a ref VARIANT whose expected layout is set by the native side; TransformInverse
        /// takes the same kind of VARIANT.
        /// </summary>
        [DispId(64)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Transform([MarshalAs(UnmanagedType.Struct)] ref object XForm);
        
        [DispId(65)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool TransformInverse([MarshalAs(UnmanagedType.Struct)] ref object XForm);
        
        /// <summary>
        /// Takes two ref VARIANTs, a point and a normal, each held in an object variable.
        /// </summary>
        [DispId(66)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Mirror([MarshalAs(UnmanagedType.Struct)] ref object mirrorPlanePoint, [MarshalAs(UnmanagedType.Struct)] ref object mirrorPlaneNormal);
        
        [DispId(67)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Reverse();
        
        /// <summary>
        /// addedMesh is marshaled as an interface pointer, so it must be an ElsaLin, such as
        /// another ElsaLinClass or a result of copy. A managed object implementing ElsaLin would be
        /// passed through a COM callable wrapper.
        /// </summary>
        [DispId(68)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Concatenate([MarshalAs(UnmanagedType.Interface)] ElsaLin addedMesh);
        
        /// <summary>
        /// This and the creation methods after it take positions as ref VARIANTs and sizes and
        /// counts as by-value numbers, and each returns a bool.
        /// </summary>
        [DispId(69)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateAABB([MarshalAs(UnmanagedType.Struct)] ref object PMin, [MarshalAs(UnmanagedType.Struct)] ref object PMax);
        
        [DispId(70)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateUVSphere([MarshalAs(UnmanagedType.Struct)] ref object center, double radius, int numU, int numV);
        
        [DispId(71)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateIcoSphere([MarshalAs(UnmanagedType.Struct)] ref object center, double radius, int numRefineSteps);
        
        [DispId(72)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateArrow([MarshalAs(UnmanagedType.Struct)] ref object origin, [MarshalAs(UnmanagedType.Struct)] ref object Direction, double tubeLength, double hoodLength, double tubeRadius, double hoodRadius, int numU);
        
        [DispId(73)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool CreateTruncatedCube([MarshalAs(UnmanagedType.Struct)] ref object center, double cubeLength, double cornersRatio, double edgesRatio);
        
        /// <summary>
        /// The result is a VARIANT unmarshaled into object, so its managed type depends on what the
        /// native side stores; callers must inspect or cast it before use.
        /// </summary>
        [DispId(74)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern object GetSWFacePtr(int faceIdx);
        
        /// <summary>
        /// Returns a single VARIANT and, unlike GetSWFacePtr, takes no index argument.
        /// </summary>
        [DispId(75)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern object GetSWFacesPtrs();
    }
}
