// Stands in for the native geometry kernel, which cannot run here (no COM): its polyline class.
namespace TelvaBex
{
	using System;
	using System.Collections.Generic;

	/// <summary>
	/// A chain of edges. The mesh stand-in reads the edges of a polyline of this class.
	/// </summary>
	public class EFIPLineClass : EFIPLine
	{
		internal readonly List<ELVENOArreteClass> m_Arretes = new List<ELVENOArreteClass>();

		public virtual void AddLast(ELVENOArrete Arrete)
		{
			m_Arretes.Add((ELVENOArreteClass)Arrete);
		}

		/// <summary>
		/// Turns every edge by Angle radians about Axe through the origin.
		/// </summary>
		public virtual void Rotate(ELVENOVecteur Axe, double Angle, int Mode)
		{
			double[] axe = Geometrie.Unitaire(new double[] { Axe.X, Axe.Y, Axe.Z });
			foreach (ELVENOArreteClass arrete in m_Arretes)
				arrete.Rotate(axe, Angle);
		}

		/// <summary>
		/// A new polyline of straight edges through the points that follow each arc within Erreur.
		/// </summary>
		public virtual EFIPLine SegmenteTout(double Erreur)
		{
			List<double[]> points = new List<double[]>();
			Suivre(Erreur, points, new List<int>());
			EFIPLineClass pline = new EFIPLineClass();
			for (int k = 1; k < points.Count; k++)
			{
				ELVENOArreteClass arrete = new ELVENOArreteClass();
				arrete.m_Depart = points[k - 1];
				arrete.m_Fin = points[k];
				pline.m_Arretes.Add(arrete);
			}
			return pline;
		}

		/// <summary>
		/// The points of the chain, from the first start to the last end; aretes gets for each
		/// point the index of the edge that leads to it (-1 for the first).
		/// </summary>
		internal void Suivre(double erreur, List<double[]> points, List<int> aretes)
		{
			double[] fin = null;
			for (int i = 0; i < m_Arretes.Count; i++)
			{
				ELVENOArreteClass arrete = m_Arretes[i];
				double[] depart = arrete.m_Depart ?? fin ?? new double[3];
				if (fin == null || Geometrie.Norme(Geometrie.Moins(depart, fin)) > 1e-9)
				{
					points.Add((double[])depart.Clone());
					aretes.Add(fin == null ? -1 : i);
				}
				arrete.Suivre(depart, erreur, points);
				while (aretes.Count < points.Count)
					aretes.Add(i);
				fin = arrete.m_Fin;
			}
		}

		/// <summary>
		/// The points of a closed chain, its end (the same point as its start) left out, so that
		/// point k - 1 leads to point k and the last point to the first one.
		/// </summary>
		internal void Boucle(double erreur, List<double[]> points, List<int> aretes)
		{
			Suivre(erreur, points, aretes);
			int der = points.Count - 1;
			if (der > 0 && Geometrie.Norme(Geometrie.Moins(points[der], points[0])) <= 1e-9)
			{
				aretes[0] = aretes[der];
				points.RemoveAt(der);
				aretes.RemoveAt(der);
			}
			else if (der >= 0)
				aretes[0] = m_Arretes.Count - 1;
		}
	}
}
