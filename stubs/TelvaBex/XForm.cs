// Stands in for the native geometry kernel, which cannot run here (no COM): the 16-value
// transform its classes take.
namespace TelvaBex
{
	using System;

	/// <summary>
	/// XForm layout: rotation in 0-8, row by row, translation in 9-11, scale in 12; 13-15 are not
	/// used. A point p becomes scale * R p + T.
	/// </summary>
	internal static class XForm
	{
		/// <summary>
		/// The transform comes as a VARIANT: a Double array, or any array of numbers.
		/// </summary>
		internal static double[] FromVariant(object V)
		{
			Array valeurs = (Array)V;
			double[] m = new double[valeurs.Length];
			for (int i = 0; i < m.Length; i++)
				m[i] = Convert.ToDouble(valeurs.GetValue(i));
			return m;
		}

		internal static void Apply(double[] m, double[] p)
		{
			double x = p[0], y = p[1], z = p[2];
			p[0] = m[12] * (m[0] * x + m[1] * y + m[2] * z) + m[9];
			p[1] = m[12] * (m[3] * x + m[4] * y + m[5] * z) + m[10];
			p[2] = m[12] * (m[6] * x + m[7] * y + m[8] * z) + m[11];
		}
	}
}
