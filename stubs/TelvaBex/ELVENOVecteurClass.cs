// Stands in for the native geometry kernel, which cannot run here (no COM): its vector class.
namespace TelvaBex
{
	using System;

	public class ELVENOVecteurClass : ELVENOVecteur
	{
		public virtual double X { get; set; }
		public virtual double Y { get; set; }
		public virtual double Z { get; set; }
	}
}
