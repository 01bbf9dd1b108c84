/*
 * Vector with read-write X, Y and Z components, backed by the coclass ELVENOVecteurClass.
 */
namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOVecteurClass))]
	public interface ELVENOVecteur
	{
		double X
		{
			get;
			set;
		}

		double Y
		{
			get;
			set;
		}

		double Z
		{
			get;
			set;
		}
	}
}
