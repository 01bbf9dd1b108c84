// Stands in for the native geometry kernel, which cannot run here (no COM): a managed box that the
// mesh stand-in and the 3D engine stand-in hand out as ELVENOBox. ELVENOBoxClass stays the COM class.
namespace TelvaBex
{
	using System;

	/// <summary>
	/// Axis-aligned box. Largeur, Hauteur and Profondeur are its sizes along x, y and z. A new box
	/// is empty, with every bound at 0, until Create or Add gives it bounds.
	/// </summary>
	public class ELVENOBoxManaged : IEFIBox, ELVENOBox
	{
		private double m_xmin, m_xmax, m_ymin, m_ymax, m_zmin, m_zmax;
		private bool m_vide = true;

		public virtual void Create(double xmin, double xmax, double ymin, double ymax, double zmin, double zmax)
		{
			m_xmin = xmin;
			m_xmax = xmax;
			m_ymin = ymin;
			m_ymax = ymax;
			m_zmin = zmin;
			m_zmax = zmax;
			m_vide = false;
		}

		public virtual double xmin { get { return m_xmin; } }
		public virtual double xmax { get { return m_xmax; } }
		public virtual double ymin { get { return m_ymin; } }
		public virtual double ymax { get { return m_ymax; } }
		public virtual double zmin { get { return m_zmin; } }
		public virtual double zmax { get { return m_zmax; } }
		public virtual double Largeur { get { return m_xmax - m_xmin; } }
		public virtual double Hauteur { get { return m_ymax - m_ymin; } }
		public virtual double Profondeur { get { return m_zmax - m_zmin; } }

		public virtual ELVENOBox Copie()
		{
			ELVENOBoxManaged copie = new ELVENOBoxManaged();
			if (!m_vide)
				copie.Create(m_xmin, m_xmax, m_ymin, m_ymax, m_zmin, m_zmax);
			return copie;
		}

		/// <summary>
		/// Grows this box to hold box as well; an empty box adds nothing.
		/// </summary>
		public virtual void Add(ELVENOBox box)
		{
			ELVENOBoxManaged autre = box as ELVENOBoxManaged;
			if (autre != null && autre.m_vide)
				return;
			if (m_vide)
				Create(box.xmin, box.xmax, box.ymin, box.ymax, box.zmin, box.zmax);
			else
				Create(Math.Min(m_xmin, box.xmin), Math.Max(m_xmax, box.xmax), Math.Min(m_ymin, box.ymin), Math.Max(m_ymax, box.ymax), Math.Min(m_zmin, box.zmin), Math.Max(m_zmax, box.zmax));
		}

		/// <summary>
		/// The box becomes the bounds of its eight transformed corners.
		/// </summary>
		public virtual void Transform(object XForm)
		{
			if (m_vide)
				return;
			double[] m = TelvaBex.XForm.FromVariant(XForm);
			double[] coins = { m_xmin, m_xmax, m_ymin, m_ymax, m_zmin, m_zmax };
			m_vide = true;
			for (int i = 0; i < 8; i++)
			{
				double[] p = { coins[i & 1], coins[2 + ((i >> 1) & 1)], coins[4 + ((i >> 2) & 1)] };
				TelvaBex.XForm.Apply(m, p);
				AddPoint(p);
			}
		}

		internal void AddPoint(double[] p)
		{
			if (m_vide)
				Create(p[0], p[0], p[1], p[1], p[2], p[2]);
			else
				Create(Math.Min(m_xmin, p[0]), Math.Max(m_xmax, p[0]), Math.Min(m_ymin, p[1]), Math.Max(m_ymax, p[1]), Math.Min(m_zmin, p[2]), Math.Max(m_zmax, p[2]));
		}

		// Nothing in the program calls the members below; an ELVENOPoint carries no coordinates here.
		bool IEFIBox.IsIn(ELVENOPoint P) { throw new NotSupportedException(); }
		object IEFIBox.ToVariant() { throw new NotSupportedException(); }
		bool IEFIBox.Intersect(ELVENOBox box, bool Strict) { throw new NotSupportedException(); }
		ELVENOBox IEFIBox.Intersection(ELVENOBox box, bool Strict) { throw new NotSupportedException(); }
		void IEFIBox.AddPoint(ELVENOPoint pt) { throw new NotSupportedException(); }
		void IEFIBox.InitWithPoint(ELVENOPoint pt) { throw new NotSupportedException(); }
		void IEFIBox.TransformInverse(object XForm) { throw new NotSupportedException(); }
	}
}
