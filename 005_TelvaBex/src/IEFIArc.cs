namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	public interface IEFIArc
	{
		void setCentre(double X, double Y, double Z);

		void setNormale(double X, double Y, double Z);

		/// <summary>
		/// 1 turns counter-clockwise about the normal, -1 clockwise.
		/// </summary>
		int sens
		{
			get;
			set;
		}
	}
}
