namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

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
