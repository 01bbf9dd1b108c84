namespace TelvaBex
{
	using System;
	using System.Runtime.InteropServices;

	[CoClass(typeof(ELVENOArreteClass))]
	public interface ELVENOArrete
	{
		void setDepart(double X, double Y, double Z);

		void setFin(double X, double Y, double Z);

		/// <summary>
		/// Type 1 makes the edge an arc; Detail_Interface then is its IEFIArc.
		/// </summary>
		void ChangeType(int Type);

		object Detail_Interface
		{
			[return: MarshalAs(UnmanagedType.IDispatch)]
			get;
		}
	}
}
