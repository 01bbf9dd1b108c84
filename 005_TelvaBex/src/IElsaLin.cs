/*
 * Declares the managed view of a native COM dual interface, so .NET code can call the native
 * object either through its vtable or through IDispatch with the listed DispIds. No state is kept
 * on the managed side, and every member call goes through the runtime's COM interop layer. Strings
 * cross as BSTRs and object handles as IDispatch or interface pointers, while index lists, points
 * and transforms travel as VARIANTs, either by reference or through out parameters. Because
 * ComImport methods keep the default PreserveSig behaviour, a failing HRESULT is raised as an
 * exception, and the bool results are a separate channel from that failure.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;
	

	/// <summary>
	/// ComImport with this Guid tells the runtime that the interface already exists natively, so
	/// the GUID must match the IID the native side answers in QueryInterface, or casting a COM
	/// object to IElsaLin throws InvalidCastException. Being dual, early-bound calls use vtable
	/// slots taken from declaration order, so members must not be reordered, inserted or removed.
	/// </summary>
	[ComImport]
	[Guid("7C8E46F5-AFA8-4EE5-A986-21B38F8DD5D8")]
	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IElsaLin
	{
		/// <summary>
		/// The body is marshaled as an IDispatch pointer, so the managed object passed must expose
		/// IDispatch. The bool result is marshaled as a VARIANT_BOOL, the default for bool in COM
		/// interfaces.
		/// </summary>
		[DispId(1)]
		bool LoadSWBody([MarshalAs(UnmanagedType.IDispatch)] object pBody, double curveError, double curveAngleError, double surfaceError, double surfaceAngleError);

		[DispId(2)]
		bool LoadSWBodyAdvanced([MarshalAs(UnmanagedType.IDispatch)] object pBody, double curveError, double curveAngleError, double surfaceError, double surfaceAngleError, double minFacetWidth, double maxFacetWidth, int matchType, bool highQuality);

		/// <summary>
		/// The runtime allocates a BSTR from the managed string for this call and frees it
		/// afterwards, so the native side must not keep the pointer.
		/// </summary>
		[DispId(3)]
		void Load([MarshalAs(UnmanagedType.BStr)] string filename);

		[DispId(4)]
		void Save([MarshalAs(UnmanagedType.BStr)] string filename);

		/// <summary>
		/// The returned interface pointer is wrapped in a runtime callable wrapper typed as
		/// ElsaLin, with a distinct native object behind it each time the native side returns one.
		/// </summary>
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ElsaLin copy();

		[DispId(6)]
		void Clear();

		[DispId(7)]
		bool SetDefaultMaterial(double Red, double Green, double Blue, double alpha);

		[DispId(8)]
		bool SetFaceMaterial(int faceIdx, double Red, double Green, double Blue, double alpha);

		/// <summary>
		/// Both arguments cross as VARIANTs by reference, so the caller's variables may hold
		/// different values after the call returns.
		/// </summary>
		[DispId(9)]
		bool SetFacesMaterials([MarshalAs(UnmanagedType.Struct)] ref object facedIdxs, [MarshalAs(UnmanagedType.Struct)] ref object material);

		[DispId(10)]
		bool SetFacesMaterial([MarshalAs(UnmanagedType.Struct)] ref object facedIdxs, double Red, double Green, double Blue, double alpha);

		[DispId(11)]
		bool RemoveFaceMaterial(int faceIdx);

		[DispId(12)]
		bool RemoveFacesMaterial([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs);

		[DispId(13)]
		bool RemoveMaterials();

		[DispId(14)]
		bool HasFaceMaterial(int faceIdx);

		/// <summary>
		/// The four components come back through out parameters and are written by the native side;
		/// the bool return is reported separately from any HRESULT failure.
		/// </summary>
		[DispId(15)]
		bool GetFaceMaterial(int faceIdx, out double Red, out double Green, out double Blue, out double alpha);

		[DispId(16)]
		bool SetDefaultLineStyle(double Red, double Green, double Blue, double alpha, double width, bool DepthTest);

		[DispId(17)]
		bool SetEdgeLineStyle(int edgeIdx, double Red, double Green, double Blue, double alpha, double width, bool DepthTest);

		[DispId(18)]
		bool SetEdgesLineStyles([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs, [MarshalAs(UnmanagedType.Struct)] ref object lineStyle);

		[DispId(19)]
		bool SetEdgesLineStyle([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs, double Red, double Green, double Blue, double alpha, double width, bool DepthTest);

		[DispId(20)]
		bool RemoveEdgeLineStyle(int edgeIdx);

		[DispId(21)]
		bool RemoveEdgesLineStyle([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs);

		[DispId(22)]
		bool RemoveLineStyles();

		[DispId(23)]
		bool HasEdgeLineStyle(int edgeIdx);

		/// <summary>
		/// Six values, including the DepthTest flag, are returned through out parameters in the
		/// same order that SetEdgeLineStyle takes them.
		/// </summary>
		[DispId(24)]
		bool GetEdgeLineStyle(int edgeIdx, out double Red, out double Green, out double Blue, out double alpha, out double width, out bool DepthTest);

		[DispId(25)]
		bool SetDisplayStyle(int displayStyle);

		[DispId(26)]
		int GetDisplayStyle();

		[DispId(27)]
		void EnableDrawMeshMaterials();

		[DispId(28)]
		void DisableDrawMeshMaterials();

		[DispId(29)]
		void EnableDrawSilhouette();

		[DispId(30)]
		void DisableDrawSilhouhette();

		[DispId(31)]
		bool IsDrawSilhouhetteEnabled();

		[DispId(32)]
		bool ComputeRayIntersectionAcceleration();

		[DispId(33)]
		bool IsRayIntersectionAccelerationComputed();

		/// <summary>
		/// Origin and direction are passed as VARIANTs by reference, and the hit flag, index and
		/// coordinate come back through out parameters next to the bool result.
		/// </summary>
		[DispId(34)]
		bool ClosestIntersectFaces([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, out bool intersects, out int intersectedFaceIdx, out double intersectCoordinate);

		/// <summary>
		/// This takes the same inputs as ClosestIntersectFaces plus a radius, and returns an edge
		/// index in place of a face index.
		/// </summary>
		[DispId(35)]
		bool ClosestIntersectEdges([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, double radius, out bool intersects, out int intersectedEdgeIdx, out double intersectCoordinate);

		[DispId(36)]
		int NumFaces();

		[DispId(37)]
		int NumEdges();

		[DispId(38)]
		int NumNodes();

		[DispId(39)]
		int NumTriangles();

		[DispId(40)]
		int NumFins();

		[DispId(41)]
		int NumVertices();

		/// <summary>
		/// The native side fills a VARIANT, which the marshaler turns into a managed object; a
		/// SAFEARRAY inside it arrives as a managed array.
		/// </summary>
		[DispId(42)]
		bool GetFaceEdges(int faceIdx, [MarshalAs(UnmanagedType.Struct)] out object faceEdgesIdxs);

		[DispId(43)]
		bool GetEdgeFaces(int edgeIdx, out int edgeFirstFaceIdx, out int edgeSecondFaceIdx);

		[DispId(44)]
		bool GetEdgeNodes(int edgeIdx, out int edgeFirstNodeIdx, out int edgeSecondNodeIdx);

		[DispId(45)]
		bool GetNodeEdges(int nodeIdx, [MarshalAs(UnmanagedType.Struct)] out object nodeEdgesIdxs);

		[DispId(46)]
		bool GetFaceRing(int faceIdx, int nthRing, bool withPreviousRings, [MarshalAs(UnmanagedType.Struct)] out object ringFacesIdxs);

		[DispId(47)]
		bool GetFacesRing([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs, int nthRing, bool withPreviousRings, [MarshalAs(UnmanagedType.Struct)] out object ringFacesIdxs);

		[DispId(48)]
		bool GetFacesBoundaryEdges([MarshalAs(UnmanagedType.Struct)] ref object facesIdxs, [MarshalAs(UnmanagedType.Struct)] out object boundaryEdgesIdxs);

		[DispId(49)]
		int GetFaceNumLoops(int faceIdx);

		[DispId(50)]
		bool GetFaceLoop(int faceIdx, int faceLoopIdx, [MarshalAs(UnmanagedType.Struct)] out object faceLoopEdgesIdxs);

		[DispId(51)]
		int GetEdgeNumLoops(int edgeIdx);

		[DispId(52)]
		bool GetEdgeLoop(int edgeIdx, int edgeLoopIdx, [MarshalAs(UnmanagedType.Struct)] out object edgeLoopEdgesIdxs);

		[DispId(53)]
		bool GetFaceEdgeLoop(int faceIdx, int edgeIdx, [MarshalAs(UnmanagedType.Struct)] out object faceEdgeLoopEdgesIdxs);

		[DispId(54)]
		bool GetFaceComponent(int faceIdx, [MarshalAs(UnmanagedType.Struct)] ref object boundaryEdgesIdxs, [MarshalAs(UnmanagedType.Struct)] out object faceComponentFacesIdxs);

		[DispId(55)]
		bool GetEdgeTangentComponent(int edgeIdx, double Tolerance, [MarshalAs(UnmanagedType.Struct)] out object edgeTangentEdgesIdxs);

		[DispId(56)]
		bool IsLoop([MarshalAs(UnmanagedType.Struct)] ref object edgesIdxs);

		/// <summary>
		/// Both corners are returned as VARIANT out parameters and converted the same way as the
		/// other out object results.
		/// </summary>
		[DispId(57)]
		bool GetBoundingBox([MarshalAs(UnmanagedType.Struct)] out object PMin, [MarshalAs(UnmanagedType.Struct)] out object PMax);

		[DispId(58)]
		bool GetNodePosition(int nodeIdx, out double X, out double Y, out double Z);

		[DispId(59)]
		bool GetEdgeDirection(int edgeIdx, int nodeIdx, out double X, out double Y, out double Z);

		[DispId(60)]
		bool Translate([MarshalAs(UnmanagedType.Struct)] ref object translation);

		[DispId(61)]
		bool Rotate(double precession, double nutation, double spin);

		[DispId(62)]
		bool Scale(double scaleX, double scaleY, double scaleZ);

		[DispId(63)]
		bool ScaleUniform(double Scale);

		[DispId(64)]
		bool Transform([MarshalAs(UnmanagedType.Struct)] ref object XForm);

		[DispId(65)]
		bool TransformInverse([MarshalAs(UnmanagedType.Struct)] ref object XForm);

		[DispId(66)]
		bool Mirror([MarshalAs(UnmanagedType.Struct)] ref object mirrorPlanePoint, [MarshalAs(UnmanagedType.Struct)] ref object mirrorPlaneNormal);

		[DispId(67)]
		bool Reverse();

		/// <summary>
		/// The added object is passed as an interface pointer, so it must be a COM-backed ElsaLin.
		/// </summary>
		[DispId(68)]
		bool Concatenate([MarshalAs(UnmanagedType.Interface)] ElsaLin addedMesh);

		[DispId(69)]
		bool CreateAABB([MarshalAs(UnmanagedType.Struct)] ref object PMin, [MarshalAs(UnmanagedType.Struct)] ref object PMax);

		[DispId(70)]
		bool CreateUVSphere([MarshalAs(UnmanagedType.Struct)] ref object center, double radius, int numU, int numV);

		[DispId(71)]
		bool CreateIcoSphere([MarshalAs(UnmanagedType.Struct)] ref object center, double radius, int numRefineSteps);

		[DispId(72)]
		bool CreateArrow([MarshalAs(UnmanagedType.Struct)] ref object origin, [MarshalAs(UnmanagedType.Struct)] ref object Direction, double tubeLength, double hoodLength, double tubeRadius, double hoodRadius, int numU);

		[DispId(73)]
		bool CreateTruncatedCube([MarshalAs(UnmanagedType.Struct)] ref object center, double cubeLength, double cornersRatio, double edgesRatio);

		/// <summary>
		/// The result is a VARIANT converted to a managed object, so callers must cast it according
		/// to what the native side stores in it.
		/// </summary>
		[DispId(74)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetSWFacePtr(int faceIdx);

		[DispId(75)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetSWFacesPtrs();
	}
}
