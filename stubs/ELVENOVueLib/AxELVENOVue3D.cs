// Stand-in for the 3D view ActiveX control ELVENOVue3D, as its Windows Forms wrapper AxELVENOVueLib.AxELVENOVue3D
// and the wrapper's event-argument classes. It renders nothing: it keeps the drawing objects registered with Add
// and calls their TelvaBex.IGLDraw.Draw when it paints (its client area then the GL tool's viewport), raises
// MouseDownEvent, MouseUpEvent and MouseMoveEvent from the mouse input on the control, and keeps the view transform
// that the orientation and zoom commands set.
//
// XFormView is that transform in the 16-value layout of the geometry kernel and the scene engine: rotation 0-8 row
// by row, translation 9-11, scale 12. A model point p shows at the pixel (x, y) = scale * R p + T, with x to the
// right and y downwards from the control's top left corner and z into the screen; the rows of R are the screen's
// right, down and depth axes in the model.
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using TelvaBex;

namespace AxELVENOVueLib
{
    public class _IEFIVue3DEvents_MouseDownEvent
    {
        /// <summary>0 left, 1 right, 2 middle.</summary>
        public short button;
        public int x;
        public int y;

        public _IEFIVue3DEvents_MouseDownEvent(short button, int x, int y)
        {
            this.button = button;
            this.x = x;
            this.y = y;
        }
    }

    public class _IEFIVue3DEvents_MouseUpEvent
    {
        /// <summary>0 left, 1 right, 2 middle.</summary>
        public short button;
        public int x;
        public int y;

        public _IEFIVue3DEvents_MouseUpEvent(short button, int x, int y)
        {
            this.button = button;
            this.x = x;
            this.y = y;
        }
    }

    public class _IEFIVue3DEvents_MouseMoveEvent
    {
        public int x;
        public int y;

        public _IEFIVue3DEvents_MouseMoveEvent(int x, int y)
        {
            this.x = x;
            this.y = y;
        }
    }

    public delegate void _IEFIVue3DEvents_MouseDownEventHandler(object sender, _IEFIVue3DEvents_MouseDownEvent e);

    public delegate void _IEFIVue3DEvents_MouseUpEventHandler(object sender, _IEFIVue3DEvents_MouseUpEvent e);

    public delegate void _IEFIVue3DEvents_MouseMoveEventHandler(object sender, _IEFIVue3DEvents_MouseMoveEvent e);

    public class AxELVENOVue3D : Control
    {
        // Camera directions (from the model towards the viewer) of the view cube's facets, by index: the faces
        // FRONT, BACK, TOP, BOTTOM, LEFT, RIGHT, then the edges and the corners in the order the program names them.
        private static readonly int[,] CubeFacets =
        {
            { 0, 0, 1 }, { 0, 0, -1 }, { 0, 1, 0 }, { 0, -1, 0 }, { -1, 0, 0 }, { 1, 0, 0 },
            { 0, 1, 1 }, { 0, -1, 1 }, { 0, 1, -1 }, { 0, -1, -1 }, { -1, 0, 1 }, { 1, 0, 1 },
            { -1, 0, -1 }, { 1, 0, -1 }, { -1, 1, 0 }, { 1, 1, 0 }, { -1, -1, 0 }, { 1, -1, 0 },
            { -1, 1, 1 }, { 1, 1, 1 }, { -1, -1, 1 }, { 1, -1, 1 }, { -1, 1, -1 }, { 1, 1, -1 }, { -1, -1, -1 }, { 1, -1, -1 }
        };

        private const int TopFacet = 2;

        /// <summary>One view: the screen's right, down and depth axes in the model, pixels per model unit, and
        /// the model point at the middle of the control.</summary>
        private class View
        {
            public double[][] Axes;
            public double Scale = 1;
            public double[] Centre = new double[3];

            public View Copy()
            {
                return new View { Axes = new[] { (double[])Axes[0].Clone(), (double[])Axes[1].Clone(), (double[])Axes[2].Clone() }, Scale = Scale, Centre = (double[])Centre.Clone() };
            }
        }

        private readonly List<KeyValuePair<object, int>> m_Drawings = new List<KeyValuePair<object, int>>();
        private View m_View;
        private View m_LastView;

        public event _IEFIVue3DEvents_MouseDownEventHandler MouseDownEvent;
        public event _IEFIVue3DEvents_MouseUpEventHandler MouseUpEvent;
        public event _IEFIVue3DEvents_MouseMoveEventHandler MouseMoveEvent;

        /// <summary>The view transform (16 values), Nothing until a view was set (initView or a command).</summary>
        public object XFormView
        {
            get
            {
                if (m_View == null)
                    return null;
                double[] xform = new double[16];
                double[] middle = { Math.Max(1, ClientSize.Width) / 2.0, Math.Max(1, ClientSize.Height) / 2.0, 0 };
                for (int j = 0; j < 3; j++)
                {
                    for (int i = 0; i < 3; i++)
                        xform[3 * j + i] = m_View.Axes[j][i];
                    xform[9 + j] = middle[j] - m_View.Scale * Dot(m_View.Centre, m_View.Axes[j]);
                }
                xform[12] = m_View.Scale;
                return xform;
            }
        }

        /// <summary>Registers a drawing object (a TelvaBex.IGLDraw) on a layer; lower layers are drawn first.</summary>
        public void Add(object pGLDraw, int layer)
        {
            int index = m_Drawings.FindLastIndex(drawing => drawing.Value <= layer) + 1;
            m_Drawings.Insert(index, new KeyValuePair<object, int>(pGLDraw, layer));
        }

        public void Remove(object pGLDraw)
        {
            m_Drawings.RemoveAll(drawing => drawing.Key == pGLDraw);
        }

        /// <summary>Paints the control now, when it is shown.</summary>
        public void Repaint()
        {
            Refresh();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // The client area is the viewport the drawing objects read from the GL tool.
            EFIGLToolManaged.CurrentViewPort = new[] { 0, 0, ClientSize.Width, ClientSize.Height };
            // A copy, as a drawing object may add or remove drawings while it draws.
            foreach (KeyValuePair<object, int> drawing in m_Drawings.ToArray())
                ((IGLDraw)drawing.Key).Draw(0);
        }

        /// <summary>Reads the view's parameters; the viewport is the control's client area, read when needed.</summary>
        public void UpdateParams()
        {
        }

        /// <summary>The starting view: the FRONT facet, zoomed to the drawings.</summary>
        public void initView(double marge)
        {
            ViewCubeFacet(0, marge);
        }

        /// <summary>Looks at the model from a facet of the view cube (see CubeFacets) and zooms to the drawings.</summary>
        public void ViewCubeFacet(int index, double marge)
        {
            double[] towardsViewer = { CubeFacets[index, 0], CubeFacets[index, 1], CubeFacets[index, 2] };
            SaveView();
            m_View.Axes = Orientation(towardsViewer);
            Zoom(marge);
        }

        /// <summary>Looks at the XZ plane from +Y (as the TOP facet) and zooms to the drawings.</summary>
        public void VueXZp(double marge)
        {
            ViewCubeFacet(TopFacet, marge);
        }

        /// <summary>Turns the model on the screen about the screen's horizontal axis, in degrees.</summary>
        public void RotateH(double angle)
        {
            Rotate(0, angle);
        }

        /// <summary>Turns the model on the screen about the screen's vertical axis, in degrees.</summary>
        public void RotateV(double angle)
        {
            Rotate(1, angle);
        }

        /// <summary>Turns the model on the screen about the viewing axis, in degrees.</summary>
        public void RotateA(double angle)
        {
            Rotate(2, angle);
        }

        /// <summary>Fits the boxes of all drawings in the control, leaving the share marge of it free.</summary>
        public void ZoomTotal(double marge)
        {
            SaveView();
            Zoom(marge);
        }

        /// <summary>Goes back to the view before the last orientation or zoom command.</summary>
        public void LastView()
        {
            View current = m_View;
            m_View = m_LastView;
            m_LastView = current;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            MouseDownEvent?.Invoke(this, new _IEFIVue3DEvents_MouseDownEvent(ButtonCode(e.Button), e.X, e.Y));
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            MouseUpEvent?.Invoke(this, new _IEFIVue3DEvents_MouseUpEvent(ButtonCode(e.Button), e.X, e.Y));
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            MouseMoveEvent?.Invoke(this, new _IEFIVue3DEvents_MouseMoveEvent(e.X, e.Y));
        }

        private static short ButtonCode(MouseButtons button)
        {
            return (short)(button == MouseButtons.Right ? 1 : button == MouseButtons.Middle ? 2 : 0);
        }

        /// <summary>Keeps the current view for LastView; the first view starts from FRONT, scale 1, centre 0.</summary>
        private void SaveView()
        {
            m_LastView = m_View;
            m_View = m_View == null ? new View { Axes = Orientation(new double[] { 0, 0, 1 }) } : m_View.Copy();
        }

        /// <summary>Screen axes for a camera on the side towardsViewer, with the model's +Y up on the screen
        /// (from TOP or BOTTOM: -Z or +Z up, as the cube's front edge then lies at the bottom or top).</summary>
        private static double[][] Orientation(double[] towardsViewer)
        {
            double[] depth = Normalized(new[] { -towardsViewer[0], -towardsViewer[1], -towardsViewer[2] });
            double[] up = { 0, 1, 0 };
            if (towardsViewer[0] == 0 && towardsViewer[2] == 0)
                up = new double[] { 0, 0, -towardsViewer[1] };
            double[] right = Normalized(Cross(depth, up));
            double[] down = Cross(depth, right);
            return new[] { right, down, depth };
        }

        /// <summary>Turns the screen axes other than axis by angle degrees, which turns the model on the screen.</summary>
        private void Rotate(int axis, double angle)
        {
            SaveView();
            double c = Math.Cos(angle * Math.PI / 180), s = Math.Sin(angle * Math.PI / 180);
            double[] p = m_View.Axes[(axis + 1) % 3], q = m_View.Axes[(axis + 2) % 3];
            double[] newP = new double[3], newQ = new double[3];
            for (int i = 0; i < 3; i++)
            {
                newP[i] = c * p[i] - s * q[i];
                newQ[i] = s * p[i] + c * q[i];
            }
            m_View.Axes[(axis + 1) % 3] = newP;
            m_View.Axes[(axis + 2) % 3] = newQ;
        }

        /// <summary>Centres the union of the drawings' boxes and scales it to the control, less the share marge.
        /// Without a box the scale and centre stay.</summary>
        private void Zoom(double marge)
        {
            double[] min = { double.MaxValue, double.MaxValue, double.MaxValue };
            double[] max = { double.MinValue, double.MinValue, double.MinValue };
            foreach (KeyValuePair<object, int> drawing in m_Drawings)
            {
                ELVENOBox box = ((IGLDraw)drawing.Key).getBox();
                if (box == null)
                    continue;
                double[] boxMin = { box.xmin, box.ymin, box.zmin }, boxMax = { box.xmax, box.ymax, box.zmax };
                for (int i = 0; i < 3; i++)
                {
                    min[i] = Math.Min(min[i], boxMin[i]);
                    max[i] = Math.Max(max[i], boxMax[i]);
                }
            }
            if (min[0] > max[0])
                return;
            double width = 0, height = 0;
            for (int i = 0; i < 3; i++)
            {
                m_View.Centre[i] = (min[i] + max[i]) / 2;
                // Extent of the box on the screen's right and down axes.
                width += Math.Abs(m_View.Axes[0][i]) * (max[i] - min[i]);
                height += Math.Abs(m_View.Axes[1][i]) * (max[i] - min[i]);
            }
            double fit = Math.Min(width > 0 ? Math.Max(1, ClientSize.Width) / width : double.MaxValue,
                                  height > 0 ? Math.Max(1, ClientSize.Height) / height : double.MaxValue);
            if (fit < double.MaxValue)
                m_View.Scale = (1 - marge) * fit;
        }

        private static double Dot(double[] a, double[] b)
        {
            return a[0] * b[0] + a[1] * b[1] + a[2] * b[2];
        }

        private static double[] Cross(double[] a, double[] b)
        {
            return new[] { a[1] * b[2] - a[2] * b[1], a[2] * b[0] - a[0] * b[2], a[0] * b[1] - a[1] * b[0] };
        }

        private static double[] Normalized(double[] a)
        {
            double length = Math.Sqrt(Dot(a, a));
            return new[] { a[0] / length, a[1] / length, a[2] / length };
        }
    }
}
