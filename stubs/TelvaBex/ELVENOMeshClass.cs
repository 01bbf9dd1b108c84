// Stands in for the native geometry kernel, which cannot run here (no COM): its triangle mesh
// class, with the fills, extrusions and revolutions the program builds its shapes from.
namespace TelvaBex
{
	using System;
	using System.Collections;
	using System.Collections.Generic;

	/// <summary>
	/// Vertices and triangular facets; each facet belongs to a face, numbered from 0. Outlines
	/// and profiles are read from polylines of class EFIPLineClass.
	/// </summary>
	public class ELVENOMeshClass : IEFIMesh, ELVENOMesh, IEFIAttributList
	{
		private readonly List<double[]> m_Sommets = new List<double[]>();
		private readonly List<int[]> m_Facettes = new List<int[]>();
		private readonly List<int> m_Faces = new List<int>();
		private readonly List<IEFIAttribut> m_Attributs = new List<IEFIAttribut>();

		/// <summary>
		/// Kept for the display; there is none here.
		/// </summary>
		public virtual bool UseGLAcceleration { get; set; }

		public virtual ELVENOBox box
		{
			get
			{
				ELVENOBoxManaged boite = new ELVENOBoxManaged();
				foreach (double[] p in m_Sommets)
					boite.AddPoint(p);
				return boite;
			}
		}

		/// <summary>
		/// Fills the closed planar outline with one face of facets turning the way it turns. Arcs
		/// left in the outline are followed within 0.1, as the callers segment theirs.
		/// </summary>
		public virtual void FillPLine2D(EFIPLine PLine)
		{
			Vider();
			List<double[]> points = new List<double[]>();
			((EFIPLineClass)PLine).Boucle(0.1, points, new List<int>());
			m_Sommets.AddRange(points);
			foreach (int[] t in Trianguler(points))
				Ajouter(t[0], t[1], t[2], 0);
		}

		/// <summary>
		/// Turns the profile about the x axis from AngleDepart to AngleFin (degrees), in steps
		/// that keep within Erreur; each profile edge gives a face. Points on the axis are shared.
		/// Flag and Mode are taken as given and change nothing here.
		/// </summary>
		public virtual void CreateRevolved(EFIPLine Profil, double Erreur, double AngleDepart, double AngleFin, bool Flag, int Mode)
		{
			Vider();
			List<double[]> points = new List<double[]>();
			List<int> aretes = new List<int>();
			((EFIPLineClass)Profil).Suivre(Erreur, points, aretes);
			int nb = points.Count;
			bool ferme = nb > 1 && Geometrie.Norme(Geometrie.Moins(points[nb - 1], points[0])) <= 1e-9;
			double rayonMax = 0;
			foreach (double[] p in points)
				rayonMax = Math.Max(rayonMax, Math.Sqrt(p[1] * p[1] + p[2] * p[2]));
			double balayage = (AngleFin - AngleDepart) * Math.PI / 180;
			bool tour = Math.Abs(balayage) >= 2 * Math.PI - 1e-9;
			int pas = Geometrie.NbSegments(rayonMax, Math.Abs(balayage), Erreur);
			int anneaux = tour ? pas : pas + 1;
			int[,] id = new int[nb, anneaux];
			for (int k = 0; k < nb; k++)
			{
				double[] p = points[k];
				bool surAxe = Math.Sqrt(p[1] * p[1] + p[2] * p[2]) <= 1e-9;
				for (int a = 0; a < anneaux; a++)
				{
					if (ferme && k == nb - 1)
						id[k, a] = id[0, a];
					else if (surAxe && a > 0)
						id[k, a] = id[k, 0];
					else
					{
						double t = AngleDepart * Math.PI / 180 + balayage * a / pas;
						double c = Math.Cos(t), s = Math.Sin(t);
						id[k, a] = m_Sommets.Count;
						m_Sommets.Add(new double[] { p[0], p[1] * c - p[2] * s, p[1] * s + p[2] * c });
					}
				}
			}
			for (int k = 0; k + 1 < nb; k++)
				for (int a = 0; a < pas; a++)
				{
					int a1 = (a + 1) % anneaux;
					Ajouter(id[k, a], id[k + 1, a], id[k + 1, a1], aretes[k + 1]);
					Ajouter(id[k, a], id[k + 1, a1], id[k, a1], aretes[k + 1]);
				}
			if (tour)
				Orienter();
		}

		/// <summary>
		/// Extrudes each closed outline of Profils along z by Hauteur, with a cap at both ends;
		/// every outline gives a face per cap and a face per edge. Arcs are followed within Erreur.
		/// Mode is taken as given and changes nothing here.
		/// </summary>
		public virtual void CreateExtruded(object Profils, double Hauteur, double Erreur, int Mode)
		{
			Vider();
			int face = 0;
			foreach (object profil in (IEnumerable)Profils)
			{
				EFIPLineClass pline = (EFIPLineClass)profil;
				List<double[]> points = new List<double[]>();
				List<int> aretes = new List<int>();
				pline.Boucle(Erreur, points, aretes);
				int nb = points.Count, bas = m_Sommets.Count;
				foreach (double[] p in points)
					m_Sommets.Add((double[])p.Clone());
				foreach (double[] p in points)
					m_Sommets.Add(new double[] { p[0], p[1], p[2] + Hauteur });
				foreach (int[] t in Trianguler(points))
				{
					Ajouter(bas + t[0], bas + t[2], bas + t[1], face);
					Ajouter(bas + nb + t[0], bas + nb + t[1], bas + nb + t[2], face + 1);
				}
				for (int k = 0; k < nb; k++)
				{
					int j = (k + 1) % nb;
					Ajouter(bas + k, bas + j, bas + nb + j, face + 2 + aretes[j]);
					Ajouter(bas + k, bas + nb + j, bas + nb + k, face + 2 + aretes[j]);
				}
				face += 2 + pline.m_Arretes.Count;
			}
			Orienter();
		}

		public virtual void Transform(object XForm)
		{
			double[] m = TelvaBex.XForm.FromVariant(XForm);
			foreach (double[] p in m_Sommets)
				TelvaBex.XForm.Apply(m, p);
		}

		/// <summary>
		/// Appends the vertices and facets of Mesh as they are; its faces follow this mesh's faces.
		/// </summary>
		public virtual void FastAddMesh(ELVENOMesh Mesh)
		{
			ELVENOMeshClass autre = (ELVENOMeshClass)Mesh;
			int decalage = m_Sommets.Count, premiereFace = 0;
			foreach (int f in m_Faces)
				premiereFace = Math.Max(premiereFace, f + 1);
			foreach (double[] p in autre.m_Sommets)
				m_Sommets.Add((double[])p.Clone());
			for (int i = 0; i < autre.m_Facettes.Count; i++)
			{
				int[] t = autre.m_Facettes[i];
				Ajouter(t[0] + decalage, t[1] + decalage, t[2] + decalage, autre.m_Faces[i] + premiereFace);
			}
		}

		/// <summary>
		/// V receives a Double array: stride 1, the vertex count, x, y, z of each vertex, the facet
		/// count, then per facet its three corners as [vertex id, flag 0, facet across the edge to
		/// the next corner, or -1 at a border] and [flag 0, face id]; two zeros end it.
		/// </summary>
		public virtual bool WritetoVARIANT(ref object V)
		{
			Dictionary<long, List<int>> parArete = new Dictionary<long, List<int>>();
			for (int f = 0; f < m_Facettes.Count; f++)
				for (int i = 0; i < 3; i++)
				{
					long cle = Cle(m_Facettes[f][i], m_Facettes[f][(i + 1) % 3]);
					List<int> facettes;
					if (!parArete.TryGetValue(cle, out facettes))
						parArete.Add(cle, facettes = new List<int>());
					facettes.Add(f);
				}
			List<double> valeurs = new List<double>();
			valeurs.Add(1);
			valeurs.Add(m_Sommets.Count);
			foreach (double[] p in m_Sommets)
				valeurs.AddRange(p);
			valeurs.Add(m_Facettes.Count);
			for (int f = 0; f < m_Facettes.Count; f++)
			{
				for (int i = 0; i < 3; i++)
				{
					int voisine = -1;
					foreach (int g in parArete[Cle(m_Facettes[f][i], m_Facettes[f][(i + 1) % 3])])
						if (g != f)
						{
							voisine = g;
							break;
						}
					valeurs.Add(m_Facettes[f][i]);
					valeurs.Add(0);
					valeurs.Add(voisine);
				}
				valeurs.Add(0);
				valeurs.Add(m_Faces[f]);
			}
			valeurs.Add(0);
			valeurs.Add(0);
			V = valeurs.ToArray();
			return true;
		}

		/// <summary>
		/// Reads the layout WritetoVARIANT writes, from an array of numbers. A stride above 1 adds a
		/// flag to each vertex; a corner flag 1 is followed by four values and a facet flag 1 by
		/// nine, which are skipped. The facets across edges are not read but found again.
		/// </summary>
		public virtual bool ReadfromVARIANT(object V)
		{
			Array valeurs = V as Array;
			if (valeurs == null)
				return false;
			Vider();
			int index = 0;
			Func<double> lire = () => Convert.ToDouble(valeurs.GetValue(index++));
			int stride = (int)lire();
			int nbSommets = (int)lire();
			for (int s = 0; s < nbSommets; s++)
			{
				m_Sommets.Add(new double[] { lire(), lire(), lire() });
				if (stride > 1)
					index++;
			}
			int nbFacettes = (int)lire();
			for (int f = 0; f < nbFacettes; f++)
			{
				int[] t = new int[3];
				for (int i = 0; i < 3; i++)
				{
					t[i] = (int)lire();
					if (lire() == 1)
						index += 4;
					index++;
				}
				if (lire() == 1)
					index += 9;
				Ajouter(t[0], t[1], t[2], (int)lire());
			}
			return true;
		}

		public virtual void Set(IEFIAttribut Attribut)
		{
			m_Attributs.Add(Attribut);
		}

		// Nothing in the program calls these; the attributes are only kept.
		IEFIAttribut IEFIAttributList.Get(int ID) { throw new NotSupportedException(); }
		void IEFIAttributList.Remove(int ID) { throw new NotSupportedException(); }
		void IEFIAttributList.CopieVers(IEFIAttributList AttlDest) { throw new NotSupportedException(); }

		/// <summary>
		/// Frees the mesh: its vertices, facets and attributes are dropped.
		/// </summary>
		public virtual void Dispose()
		{
			Vider();
			m_Attributs.Clear();
		}

		private void Vider()
		{
			m_Sommets.Clear();
			m_Facettes.Clear();
			m_Faces.Clear();
		}

		/// <summary>
		/// Adds a facet unless two of its corners are the same vertex.
		/// </summary>
		private void Ajouter(int a, int b, int c, int face)
		{
			if (a == b || b == c || c == a)
				return;
			m_Facettes.Add(new int[] { a, b, c });
			m_Faces.Add(face);
		}

		private static long Cle(int a, int b)
		{
			return ((long)Math.Min(a, b) << 32) | (uint)Math.Max(a, b);
		}

		/// <summary>
		/// Turns every facet over when the closed mesh encloses a negative volume, so that the
		/// facets face outwards.
		/// </summary>
		private void Orienter()
		{
			double volume = 0;
			foreach (int[] t in m_Facettes)
				volume += Geometrie.Scalaire(m_Sommets[t[0]], Geometrie.Vectoriel(m_Sommets[t[1]], m_Sommets[t[2]]));
			if (volume >= 0)
				return;
			foreach (int[] t in m_Facettes)
			{
				int b = t[1];
				t[1] = t[2];
				t[2] = b;
			}
		}

		/// <summary>
		/// Ear clipping of a simple planar loop, in the plane its own normal gives; the triangles
		/// turn the way the loop turns. Points in line with their neighbours are passed over.
		/// </summary>
		private static List<int[]> Trianguler(List<double[]> points)
		{
			int nb = points.Count;
			double[] n = new double[3];
			for (int i = 0; i < nb; i++)
			{
				double[] p = points[i], q = points[(i + 1) % nb];
				n = Geometrie.Plus(n, Geometrie.Vectoriel(p, q));
			}
			List<int[]> triangles = new List<int[]>();
			if (Geometrie.Norme(n) == 0)
				return triangles;
			n = Geometrie.Unitaire(n);
			double[] u = Math.Abs(n[0]) < 0.9 ? new double[] { 1, 0, 0 } : new double[] { 0, 1, 0 };
			u = Geometrie.Unitaire(Geometrie.Vectoriel(u, n));
			double[] v = Geometrie.Vectoriel(n, u);
			double[][] plan = new double[nb][];
			double taille = 0;
			for (int i = 0; i < nb; i++)
			{
				plan[i] = new double[] { Geometrie.Scalaire(points[i], u), Geometrie.Scalaire(points[i], v) };
				taille = Math.Max(taille, Math.Abs(plan[i][0]) + Math.Abs(plan[i][1]));
			}
			double eps = 1e-12 * taille * taille;
			List<int> reste = new List<int>();
			for (int i = 0; i < nb; i++)
				reste.Add(i);
			int pos = 0, essais = 0;
			while (reste.Count > 3 && essais < reste.Count)
			{
				pos %= reste.Count;
				int a = reste[(pos + reste.Count - 1) % reste.Count], b = reste[pos], c = reste[(pos + 1) % reste.Count];
				double aire = Aire(plan[a], plan[b], plan[c]);
				if (Math.Abs(aire) <= eps)
				{
					reste.RemoveAt(pos);
					essais = 0;
				}
				else if (aire > 0 && Oreille(plan, reste, a, b, c, eps))
				{
					triangles.Add(new int[] { a, b, c });
					reste.RemoveAt(pos);
					essais = 0;
				}
				else
				{
					pos++;
					essais++;
				}
			}
			if (reste.Count == 3 && Aire(plan[reste[0]], plan[reste[1]], plan[reste[2]]) > eps)
				triangles.Add(new int[] { reste[0], reste[1], reste[2] });
			return triangles;
		}

		private static double Aire(double[] a, double[] b, double[] c)
		{
			return (b[0] - a[0]) * (c[1] - a[1]) - (b[1] - a[1]) * (c[0] - a[0]);
		}

		/// <summary>
		/// True when no other point of the loop lies in the triangle a b c.
		/// </summary>
		private static bool Oreille(double[][] plan, List<int> reste, int a, int b, int c, double eps)
		{
			foreach (int i in reste)
			{
				double[] p = plan[i];
				if (i == a || i == b || i == c || Egal(p, plan[a]) || Egal(p, plan[b]) || Egal(p, plan[c]))
					continue;
				if (Aire(plan[a], plan[b], p) >= -eps && Aire(plan[b], plan[c], p) >= -eps && Aire(plan[c], plan[a], p) >= -eps)
					return false;
			}
			return true;
		}

		private static bool Egal(double[] p, double[] q)
		{
			return p[0] == q[0] && p[1] == q[1];
		}
	}
}
