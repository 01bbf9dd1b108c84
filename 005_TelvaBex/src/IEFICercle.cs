/*
 * Circle set by setNormale, setCentre and setDepart, or by Init3Points. Eval returns the point at
 * parameter T, and Cut returns an EFIPLine from an integer nb. MultMatrix, FacteurEchelle and
 * Translate change the circle in place, Copie and Retourne return an ELVENOCercle, and IsValid
 * returns a bool.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
	public interface IEFICercle
	{
		[DispId(4)]
		void setNormale(double X, double Y, double Z);

		[DispId(6)]
		void setCentre(double X, double Y, double Z);

		/// <summary>
		/// Tangente is an optional variant whose default is 0, so a C# call with T alone passes a
		/// boxed zero for it.
		/// </summary>
		[DispId(7)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOPoint Eval(double T, [In, Optional, DefaultParameterValue(0), MarshalAs(UnmanagedType.Struct)] object Tangente);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.Interface)]
		EFIPLine Cut(int nb);

		[DispId(10)]
		void setDepart(double X, double Y, double Z);

		[DispId(13)]
		void Init3Points([MarshalAs(UnmanagedType.Interface)] ELVENOPoint P1, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint P2, [MarshalAs(UnmanagedType.Interface)] ELVENOPoint P3);

		[DispId(14)]
		void MultMatrix([MarshalAs(UnmanagedType.Struct)] object M);

		[DispId(15)]
		void FacteurEchelle(double S);

		[DispId(16)]
		void Translate([MarshalAs(UnmanagedType.Struct)] object T);

		[DispId(17)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOCercle Copie();

		[DispId(18)]
		[return: MarshalAs(UnmanagedType.Interface)]
		ELVENOCercle Retourne();

		[DispId(19)]
		bool IsValid();
	}
}
