// Stands in for the native geometry kernel, which cannot run here (no COM): the edge of a
// polyline, straight or an arc, and the arc detail behind it.
namespace TelvaBex
{
	using System;
	using System.Collections.Generic;

	/// <summary>
	/// A straight edge from its start to its end, or after ChangeType(1) an arc whose centre,
	/// normal and sense are set through Detail_Interface. An edge without its own start begins
	/// where the previous edge of its polyline ends.
	/// </summary>
	public class ELVENOArreteClass : ELVENOArrete
	{
		internal double[] m_Depart;
		internal double[] m_Fin = new double[3];
		internal ELVENOArcClass m_Arc;

		public virtual void setDepart(double X, double Y, double Z)
		{
			m_Depart = new double[] { X, Y, Z };
		}

		public virtual void setFin(double X, double Y, double Z)
		{
			m_Fin = new double[] { X, Y, Z };
		}

		/// <summary>
		/// Type 1 makes the edge an arc, any other type a straight edge.
		/// </summary>
		public virtual void ChangeType(int Type)
		{
			m_Arc = Type == 1 ? (m_Arc ?? new ELVENOArcClass()) : null;
		}

		/// <summary>
		/// The IEFIArc of an arc; Nothing for a straight edge.
		/// </summary>
		public virtual object Detail_Interface
		{
			get { return m_Arc; }
		}

		/// <summary>
		/// Adds the points after depart up to the end: the end alone for a straight edge, and for an
		/// arc as many points as keep every chord within erreur of it.
		/// </summary>
		internal void Suivre(double[] depart, double erreur, List<double[]> points)
		{
			if (m_Arc != null)
			{
				double[] c = m_Arc.m_Centre;
				double[] n = Geometrie.Unitaire(m_Arc.m_Normale);
				double[] u = Geometrie.Moins(depart, c);
				double rayon = Geometrie.Norme(u);
				u = Geometrie.Fois(u, 1 / rayon);
				double[] v = Geometrie.Vectoriel(n, u);
				double[] f = Geometrie.Moins(m_Fin, c);
				// Sense 1 turns counter-clockwise about the normal, -1 clockwise; equal ends make a
				// whole circle.
				double angle = Math.Atan2(Geometrie.Scalaire(f, v), Geometrie.Scalaire(f, u));
				if (m_Arc.sens >= 0 && angle <= 1e-12)
					angle += 2 * Math.PI;
				else if (m_Arc.sens < 0 && angle >= -1e-12)
					angle -= 2 * Math.PI;
				int nb = Geometrie.NbSegments(rayon, Math.Abs(angle), erreur);
				for (int k = 1; k < nb; k++)
				{
					double t = angle * k / nb;
					points.Add(Geometrie.Plus(c, Geometrie.Plus(Geometrie.Fois(u, rayon * Math.Cos(t)), Geometrie.Fois(v, rayon * Math.Sin(t)))));
				}
			}
			points.Add((double[])m_Fin.Clone());
		}

		internal void Rotate(double[] axe, double angle)
		{
			if (m_Depart != null)
				m_Depart = Geometrie.Tourne(m_Depart, axe, angle);
			m_Fin = Geometrie.Tourne(m_Fin, axe, angle);
			if (m_Arc != null)
			{
				m_Arc.m_Centre = Geometrie.Tourne(m_Arc.m_Centre, axe, angle);
				m_Arc.m_Normale = Geometrie.Tourne(m_Arc.m_Normale, axe, angle);
			}
		}
	}

	/// <summary>
	/// The arc of an edge: centre at the origin, normal along z and sense 1 until set.
	/// </summary>
	public class ELVENOArcClass : IEFIArc
	{
		internal double[] m_Centre = new double[3];
		internal double[] m_Normale = { 0, 0, 1 };

		public virtual void setCentre(double X, double Y, double Z)
		{
			m_Centre = new double[] { X, Y, Z };
		}

		public virtual void setNormale(double X, double Y, double Z)
		{
			m_Normale = new double[] { X, Y, Z };
		}

		public virtual int sens { get; set; } = 1;
	}
}
