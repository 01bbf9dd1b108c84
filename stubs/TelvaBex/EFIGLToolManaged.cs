// Stands in for the native geometry kernel, which cannot run here (no COM): its GL tool, reached as EFIGLTool.
// EFIGLToolClass stays the COM class. There is no GL context: the 3D view sets the viewport it draws in.
namespace TelvaBex
{
	using System;

	public class EFIGLToolManaged : IEFIGLTool, EFIGLTool
	{
		/// <summary>
		/// The viewport of the view being drawn, {x, y, width, height} in pixels, as GL's current viewport.
		/// </summary>
		public static int[] CurrentViewPort = new int[4];

		public virtual object ViewPort { get { return CurrentViewPort.Clone(); } }

		public virtual void GlClear()
		{
		}
	}
}
