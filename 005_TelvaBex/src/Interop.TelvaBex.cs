/*
 * Declares managed wrappers for COM classes so that .NET code can create them with new and call
 * into their native implementations. Each class is marked ComImport with a Guid, so constructing
 * one asks the COM runtime for the object registered under that class id. Every extern method has
 * no managed body and is forwarded to that object through the interfaces the class lists. Data
 * crosses the boundary by the marshaling rule on each parameter: strings as BSTR, object
 * parameters as VARIANT, and wrapper types as COM interface pointers. Several methods return
 * further wrappers such as ELVENOPoint, ELVENOVecteur, ELVENOBox and EFIPLine, so the result of
 * one call feeds the next.
 */
using System;
using System.Runtime.InteropServices;
using System.Reflection;

namespace TelvaBex
{
	/// <summary> La classe <see cref="ELVENOAttExtensionClass"/> implémente l'interface <see cref="IEFIAttExtension"/>.</summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("AE13441E-CB88-4000-9E62-8D027C7F397D"), DefaultMember("Get"), ClassInterface(ClassInterfaceType.None)]
	public class ELVENOAttExtensionClass : IEFIAttExtension, ELVENOAttExtension
	{
		/// <summary>
		/// DefaultMember("Get") on the class makes this the default member for late-bound callers.
		/// Besides its bool result, Get fills two outputs: ValueType as a plain int, and Value as a
		/// VARIANT unpacked into a managed object whose runtime type depends on what the COM side
		/// holds, so callers must check or cast it.
		/// </summary>
		[DispId(0)]
		public virtual extern bool Get([In, MarshalAs(UnmanagedType.BStr)] string Key, out int ValueType, [MarshalAs(UnmanagedType.Struct)] out Object Value);
		/// <summary>
		/// Key goes in as a BSTR, ValueType as an int, and Value is packed into a VARIANT. A
		/// managed value whose type cannot be placed in a VARIANT fails in marshaling before the
		/// COM call runs.
		/// </summary>
		[DispId(1)]
		public virtual extern bool Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In] int ValueType, [In, MarshalAs(UnmanagedType.Struct)] Object Value);
		[DispId(2)]
		public virtual extern void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);
		/// <summary>
		/// Returns three separate VARIANTs rather than one structure. The COM object decides what
		/// each one holds, and nothing on the managed side ties their contents together.
		/// </summary>
		[DispId(3)]
		public virtual extern void GetAll([MarshalAs(UnmanagedType.Struct)] out Object Keys, [MarshalAs(UnmanagedType.Struct)] out Object Types, [MarshalAs(UnmanagedType.Struct)] out Object Values);
		/// <summary>
		/// Because it takes a string argument, this is an overload that sits beside
		/// Object.GetType(). Calling GetType() with no argument still returns the managed runtime
		/// type and never reaches the COM object.
		/// </summary>
		[DispId(4)]
		public virtual extern int GetType([In, MarshalAs(UnmanagedType.BStr)] string Key);
	}
	/// <summary> La classe <see cref="ELVENOAttGLSelectionClass"/> implémente l'interface <see cref="IEFIAttGLSelection"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("67A42C5C-712D-4AC2-8C12-54C3A5B5B7AA")]
	public class ELVENOAttGLSelectionClass : IEFIAttGLSelection, ELVENOAttGLSelection
	{
		[DispId(4)]
		public virtual extern void Enable();
		[DispId(5)]
		public virtual extern void Disable();
	}
	/// <summary>La classe <see cref="ELVENOAttPersistentExtensionClass"/> implémente l'interface <see cref="IEFIAttPersistentExtension"/>.</summary>
	[ComImport, DefaultMember("Get"), ClassInterface(ClassInterfaceType.None), Guid("077090AC-2230-4B73-BFB7-7641BEEC80C7"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ELVENOAttPersistentExtensionClass : IEFIAttPersistentExtension, ELVENOAttPersistentExtension
	{
		/// <summary>
		/// The signatures and DispIds match ELVENOAttExtensionClass, but the class Guid differs.
		/// The two wrappers therefore create distinct COM objects, and neither class type can be
		/// cast to the other.
		/// </summary>
		[DispId(0)]
		public virtual extern bool Get([In, MarshalAs(UnmanagedType.BStr)] string Key, out int ValueType, [MarshalAs(UnmanagedType.Struct)] out Object Value);
		[DispId(1)]
		public virtual extern bool Set([In, MarshalAs(UnmanagedType.BStr)] string Key, [In] int ValueType, [In, MarshalAs(UnmanagedType.Struct)] Object Value);
		[DispId(2)]
		public virtual extern void Delete([In, MarshalAs(UnmanagedType.BStr)] string Key);
		[DispId(3)]
		public virtual extern void GetAll([MarshalAs(UnmanagedType.Struct)] out Object Keys, [MarshalAs(UnmanagedType.Struct)] out Object Types, [MarshalAs(UnmanagedType.Struct)] out Object Values);
		[DispId(4)]
		public virtual extern int GetType([In, MarshalAs(UnmanagedType.BStr)] string Key);
	}
	/// <summary>La classe <see cref="ELVENOAttSWSelAreteClass"/> implémente l'interface <see cref="IEFIAttSWSelArete"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("498A6EF8-5242-4D09-95FC-56FEDEB4EECE"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ELVENOAttSWSelAreteClass : IEFIAttSWSelArete, ELVENOAttSWSelArete
	{
		[DispId(4)]
		public virtual extern void Retourne();
	}
	/// <summary> La classe <see cref="ELVENOAttSimulationEMClass"/> implémente l'interface <see cref="IEFIAttSimulationEM"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("481366AF-6576-44B1-BF05-E05C0E739B46")]
	public class ELVENOAttSimulationEMClass : IEFIAttSimulationEM, ELVENOAttSimulationEM
	{
		/// <summary>
		/// The tangents are set by components but read back as ELVENOVecteur interfaces. Each get
		/// returns a COM object, not a value copy held by the wrapper.
		/// </summary>
		[DispId(6)]
		public virtual extern void setTangenteDepart(double X, double Y, double Z);
		[DispId(7)]
		public virtual extern void setTangenteFin(double X, double Y, double Z);
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOVecteur getTangenteDepart();
		[DispId(9)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOVecteur getTangenteFin();
	}
	/// <summary>La classe <see cref="ELVENOAttUNIWINClass"/> implémente l'interface <see cref="IEFIAttUNIWIN"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("BC8DF916-35EA-4295-9624-5AB290914315")]
	public class ELVENOAttUNIWINClass : IEFIAttUNIWIN, ELVENOAttUNIWIN
	{
		/// <summary>
		/// The result is typed as the ELVENOAttUNIWIN interface rather than this class, so callers
		/// receive an interface reference that wraps whatever object the COM side returns.
		/// </summary>
		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOAttUNIWIN Copie();
	}
	/// <summary> La classe <see cref="EFIBVHPLineQueryClass"/> implémente l'interface <see cref="IEFIBVHPLineQuery"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate), Guid("6D184242-AA9B-4D49-B3AE-3E4DB748A6E8")]
	public class EFIBVHPLineQueryClass : IEFIBVHPLineQuery, EFIBVHPLineQuery
	{
		[DispId(1)]
		public virtual extern bool Create([MarshalAs(UnmanagedType.Interface)] TelvaBex.EFIPLine pline, double chordalError, double minSegmentLength);
		[DispId(2)]
		public virtual extern void Clear();
		/// <summary>
		/// rayOrigin and rayDirection are passed by reference as VARIANTs, so the COM side may
		/// replace them, and the caller's variables can hold different objects after the call. No
		/// polyline is passed here, so the test runs against data held inside the query object from
		/// earlier calls such as Create. The four out values carry the hit details separately from
		/// the bool result.
		/// </summary>
		[DispId(3)]
		public virtual extern bool ClosestIntersect([MarshalAs(UnmanagedType.Struct)] ref object rayOrigin, [MarshalAs(UnmanagedType.Struct)] ref object rayDirection, double radius, out bool intersects, out int intersectedArreteIdx, out double intersectRayCoordinate, out double intersectArreteCoordinate);
	}
	/// <summary> La classe <see cref="ELVENOBezier3Class"/> implémente l'interface <see cref="IEFIBezier3"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("16C0D439-186D-4835-BE66-BFE662745967"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FCanCreate)]
	public class ELVENOBezier3Class : IEFIBezier3, ELVENOBezier3
	{
		/// <summary>
		/// The class carries FHidden together with FCanCreate, so it is hidden in type-library
		/// browsers yet still creatable with new.
		/// </summary>
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getEnveloppe();
		/// <summary>
		/// getSegmentApproximation and getArcApproximation take the same two doubles by value and
		/// return an EFIPLine interface, so nothing flows back through their parameters.
		/// </summary>
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getSegmentApproximation(double Erreur, double lmin);
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getArcApproximation(double Erreur, double lmin);
		/// <summary>
		/// The whole input travels as one VARIANT. Whatever shape the COM side expects must be
		/// packed into a single managed object, and marshaling only checks that the object fits in
		/// a VARIANT, not that it has that shape.
		/// </summary>
		[DispId(4)]
		public virtual extern void InitBezier([MarshalAs(UnmanagedType.Struct)] object V);
		[DispId(5)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getPolygone();
		[DispId(6)]
		public virtual extern bool IsLine();
	}
	/// <summary> La classe <see cref="ELVENOBezierR2Class"/> implémente l'interface <see cref="IEFIBezierR2"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("0665508B-E973-4D07-A63F-0D29EA4ECE00"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FCanCreate)]
	public class ELVENOBezierR2Class : IEFIBezierR2, ELVENOBezierR2
	{
		/// <summary>
		/// ELVENOBezier3Class and ELVENOBezierR2Class share DispIds 1 to 3 with identical
		/// signatures, so late-bound code can call those three members on either class by the same
		/// id.
		/// </summary>
		[DispId(1)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getEnveloppe();
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getSegmentApproximation(double Erreur, double lmin);
		[DispId(3)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getArcApproximation(double Erreur, double lmin);
		[DispId(4)]
		public virtual extern void InitBezierR2([MarshalAs(UnmanagedType.Struct)] object V);
		[DispId(5)]
		public virtual extern void TestMemory();
		/// <summary>
		/// The six arguments go in as interface pointers in the order Sommet, Axe, Point1, Tan1,
		/// PDepart, PFin. Swapping two arguments of the same type still compiles but sends a
		/// different input.
		/// </summary>
		[DispId(6)]
		public virtual extern void InitArcHyperbole([MarshalAs(UnmanagedType.Interface)] ELVENOPoint Sommet, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur Axe, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint Point1, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur Tan1, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint PDepart, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint PFin);
		/// <summary>
		/// Takes four doubles, one more than three-component setters such as setCentre on
		/// ELVENOCercleClass.
		/// </summary>
		[DispId(7)]
		public virtual extern void setPointControle(double X, double Y, double Z, double W);
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine getPolygone();
	}
	/// <summary> La classe <see cref="ELVENOBoxClass"/> implémente l'interface <see cref="IEFIBox"/>.</summary>
	[ComImport, Guid("09E0C3A5-4A80-4F79-8CBF-F72259C94F7F"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None)]
	public class ELVENOBoxClass : IEFIBox, ELVENOBox
	{
		/// <summary>
		/// The arguments alternate minimum and maximum per axis. Create(0, 10, 0, 5, 0, 2) passes 0
		/// and 10 as xmin and xmax, 0 and 5 as ymin and ymax, and 0 and 2 as zmin and zmax. Passing
		/// all three minima first would send a different box.
		/// </summary>
		[DispId(1)]
		public virtual extern void Create(double xmin, double xmax, double ymin, double ymax, double zmin, double zmax);
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOBox Copie();
		[DispId(9)]
		public virtual extern void Add([MarshalAs(UnmanagedType.Interface)] ELVENOBox box);
		[DispId(13)]
		public virtual extern bool IsIn([MarshalAs(UnmanagedType.Interface)] ELVENOPoint P);
		/// <summary>
		/// The transform travels as one VARIANT, as it also does for TransformInverse, and its
		/// shape is not checked on the managed side.
		/// </summary>
		[DispId(14)]
		public virtual extern void Transform([MarshalAs(UnmanagedType.Struct)] object XForm);
		/// <summary>
		/// Returns a VARIANT unpacked into a managed object, so callers must inspect its runtime
		/// type before using it.
		/// </summary>
		[DispId(15)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object ToVariant();
		[DispId(16)]
		public virtual extern bool Intersect([MarshalAs(UnmanagedType.Interface)] ELVENOBox box, bool Strict);
		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOBox Intersection([MarshalAs(UnmanagedType.Interface)] ELVENOBox box, bool Strict);
		[DispId(18)]
		public virtual extern void AddPoint([MarshalAs(UnmanagedType.Interface)] ELVENOPoint pt);
		[DispId(19)]
		public virtual extern void InitWithPoint([MarshalAs(UnmanagedType.Interface)] ELVENOPoint pt);
		[DispId(23)]
		public virtual extern void TransformInverse([MarshalAs(UnmanagedType.Struct)] object XForm);
		/// <summary>
		/// All nine properties have getters only, so none of them can be assigned from managed
		/// code.
		/// </summary>
		public virtual extern double xmin { get; }
		public virtual extern double xmax { get; }
		public virtual extern double ymin { get; }
		public virtual extern double ymax { get; }
		public virtual extern double zmin { get; }
		public virtual extern double zmax { get; }
		public virtual extern double Largeur { get; }
		public virtual extern double Hauteur { get; }
		public virtual extern double Profondeur { get; }
	}
	/// <summary> La classe <see cref="ELVENOBrutEMClass"/> implémente l'interface <see cref="IEFIBrutEM"/>.</summary>
	[ComImport, Guid("F24CF000-1A81-4EAC-A7C7-7BD05EADEE42"), TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("TelvaBex._IEFIBrutEMEvents\0\0")]
	public class ELVENOBrutEMClass : IEFIBrutEM, ELVENOBrutEM, _IEFIBrutEMEvents_Event
	{
		/// <summary>
		/// The class names _IEFIBrutEMEvents in ComSourceInterfaces and implements
		/// _IEFIBrutEMEvents_Event, so managed handlers added to its events are connected through
		/// COM connection points.
		/// </summary>
		[DispId(2)]
		public virtual extern void InitAreteSimulation([MarshalAs(UnmanagedType.Interface)] ELVENOOutilEM OutilSimul, [MarshalAs(UnmanagedType.Interface)] ELVENOArrete AreteSimul, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VDirDepart, [MarshalAs(UnmanagedType.Interface)] ELVENOVecteur VDirFin, double PasSimul);
		/// <summary>
		/// Takes no inputs, so its outputs depend only on state held in the COM object.
		/// CurrentPoint and CurrentDirection arrive as interface wrappers and ParamFin as a double.
		/// </summary>
		[DispId(3)]
		public virtual extern void AreteSimulationStep([MarshalAs(UnmanagedType.Interface)] out ELVENOPoint CurrentPoint, [MarshalAs(UnmanagedType.Interface)] out ELVENOVecteur CurrentDirection, out double ParamFin);
		[DispId(5)]
		public virtual extern void UpdatePasAreteSimulation(double PasSimulation);
		[DispId(6)]
		public virtual extern void RemovePline([MarshalAs(UnmanagedType.Interface)] ELVENOOutilEM OutilSimul, [MarshalAs(UnmanagedType.Interface)] EFIPLine PlineSimul);
	}
	/// <summary> La classe <see cref="ELVENOCercleClass"/> implémente l'interface <see cref="IEFICercle"/>.</summary>
	[ComImport, ClassInterface(ClassInterfaceType.None), Guid("1F31D728-726E-4C82-B12B-5EA3210AD148"), TypeLibType(TypeLibTypeFlags.FCanCreate)]
	public class ELVENOCercleClass : IEFICercle, ELVENOCercle, IEFIAttributList
	{
		[DispId(4)]
		public virtual extern void setNormale(double X, double Y, double Z);
		[DispId(6)]
		public virtual extern void setCentre(double X, double Y, double Z);
		/// <summary>
		/// Tangente is optional with a default of 0, which is boxed and sent as a VARIANT when
		/// omitted, so Eval(t) and Eval(t, 0) send the same argument.
		/// </summary>
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOPoint Eval(double T, [In, Optional, DefaultParameterValue(0), MarshalAs(UnmanagedType.Struct)] object Tangente);
		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern EFIPLine Cut(int nb);
		[DispId(10)]
		public virtual extern void setDepart(double X, double Y, double Z);
		[DispId(13)]
		public virtual extern void Init3Points([MarshalAs(UnmanagedType.Interface)] ELVENOPoint P1, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint P2, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint P3);
		/// <summary>
		/// MultMatrix and Translate take their input as one VARIANT, whereas setCentre and
		/// setNormale take three separate doubles, so the two styles are not interchangeable at the
		/// call site.
		/// </summary>
		[DispId(14)]
		public virtual extern void MultMatrix([MarshalAs(UnmanagedType.Struct)] object M);
		[DispId(15)]
		public virtual extern void FacteurEchelle(double S);
		[DispId(16)]
		public virtual extern void Translate([MarshalAs(UnmanagedType.Struct)] object T);
		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOCercle Copie();
		[DispId(18)]
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern ELVENOCercle Retourne();
		[DispId(19)]
		public virtual extern bool IsValid();
		/// <summary>
		/// Set, Get, Remove and CopieVers implement IEFIAttributList and, unlike the other members,
		/// carry no DispId attributes. Get here takes an int ID, unlike the string-keyed Get on the
		/// extension classes.
		/// </summary>
		public virtual extern void Set([MarshalAs(UnmanagedType.Interface)] IEFIAttribut Attribut);
		[return: MarshalAs(UnmanagedType.Interface)]
		public virtual extern IEFIAttribut Get(int ID);
		public virtual extern void Remove(int ID);
		/// <summary>
		/// The destination is typed as the IEFIAttributList interface, so any object of a type that
		/// implements it can be passed, including another ELVENOCercleClass.
		/// </summary>
		public virtual extern void CopieVers([MarshalAs(UnmanagedType.Interface)] IEFIAttributList AttlDest);
	}
}
