// Stands in for the native geometry kernel, which cannot run here (no COM): the vector arithmetic
// its stand-in classes share.
namespace TelvaBex
{
	using System;

	internal static class Geometrie
	{
		internal static double[] Plus(double[] a, double[] b) { return new double[] { a[0] + b[0], a[1] + b[1], a[2] + b[2] }; }
		internal static double[] Moins(double[] a, double[] b) { return new double[] { a[0] - b[0], a[1] - b[1], a[2] - b[2] }; }
		internal static double[] Fois(double[] a, double s) { return new double[] { a[0] * s, a[1] * s, a[2] * s }; }
		internal static double Scalaire(double[] a, double[] b) { return a[0] * b[0] + a[1] * b[1] + a[2] * b[2]; }
		internal static double Norme(double[] a) { return Math.Sqrt(Scalaire(a, a)); }
		internal static double[] Unitaire(double[] a) { return Fois(a, 1 / Norme(a)); }

		internal static double[] Vectoriel(double[] a, double[] b)
		{
			return new double[] { a[1] * b[2] - a[2] * b[1], a[2] * b[0] - a[0] * b[2], a[0] * b[1] - a[1] * b[0] };
		}

		/// <summary>
		/// p turned by angle radians about the unit axis through the origin (Rodrigues).
		/// </summary>
		internal static double[] Tourne(double[] p, double[] axe, double angle)
		{
			double c = Math.Cos(angle), s = Math.Sin(angle);
			double[] r = Plus(Fois(p, c), Fois(Vectoriel(axe, p), s));
			return Plus(r, Fois(axe, Scalaire(axe, p) * (1 - c)));
		}

		/// <summary>
		/// How many chords keep within erreur of an arc of this radius and angle.
		/// </summary>
		internal static int NbSegments(double rayon, double angle, double erreur)
		{
			double pas = erreur < rayon ? 2 * Math.Acos(1 - erreur / rayon) : Math.PI;
			return Math.Max(1, (int)Math.Ceiling(angle / pas - 1e-9));
		}
	}
}
