// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: its adapter to the geometry kernel (a polyline built
// from engine points, and conversions of kernel objects), with only the members that GARLERIX.AllaVo calls.
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using TelvaBex;

namespace GARLERIX.Eagle.Adapter.ModelGeom
{
    /// <summary>A kernel polyline built from engine points.</summary>
    public class Pline : EFIPLineClass
    {
        private Vect m_start;
        private ELVENOArrete m_last;

        public Pline()
        {
        }

        /// <summary>Straight edges through the points, in their order.</summary>
        public Pline(List<Vect> points)
        {
            for (int i = 1; i < points.Count; i++)
            {
                if (i == 1) FirstLine(points[0], points[1]);
                else AddLine(points[i]);
            }
        }

        /// <summary>Starts the polyline with a straight edge from start to end.</summary>
        public void FirstLine(Vect start, Vect end)
        {
            m_start = start;
            var edge = new ELVENOArreteClass();
            edge.setDepart(start.x, start.y, start.z);
            edge.setFin(end.x, end.y, end.z);
            AddLast(edge);
        }

        /// <summary>Adds a straight edge from where the polyline ends back to where it starts.</summary>
        public void CloseLine()
        {
            if (m_last != null) AddLine(m_start);
        }

        public ELVENOArrete getLast() => m_last;

        public override void AddLast(ELVENOArrete Arrete)
        {
            base.AddLast(Arrete);
            m_last = Arrete;
        }

        private void AddLine(Vect end)
        {
            var edge = new ELVENOArreteClass();
            edge.setFin(end.x, end.y, end.z);
            AddLast(edge);
        }
    }

    public static class ModelGeomExtension
    {
        /// <summary>Makes the edge an arc (same ends) and returns the arc, to set its centre and normal.</summary>
        public static IEFIArc ToArc(this ELVENOArrete edge)
        {
            edge.ChangeType(1);
            return (IEFIArc)edge.Detail_Interface;
        }

        public static AxisAlignBox ToEagleAxisAlignBox(this ELVENOBox box)
        {
            return new AxisAlignBox(box.xmin, box.ymin, box.zmin, box.xmax, box.ymax, box.zmax);
        }
    }
}
