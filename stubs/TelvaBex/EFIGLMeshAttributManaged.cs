// Stands in for the native geometry kernel, which cannot run here (no COM): a managed GL mesh attribute that
// EFIGLMeshAttribut creates. EFIGLMeshAttributClass stays the COM class.
namespace TelvaBex
{
	/// <summary>
	/// The material a mesh is drawn with, kept as it is given; a mesh holds it in its attribute list.
	/// Nothing is drawn here, so Enable and Disable change nothing.
	/// </summary>
	public class EFIGLMeshAttributManaged : IEFIGLMeshAttribut, EFIGLMeshAttribut, IEFIAttribut
	{
		private object m_Materiau;

		public virtual void Enable()
		{
		}

		public virtual void Disable()
		{
		}

		public virtual void InitMaterial(object VMat)
		{
			m_Materiau = VMat;
		}

		public virtual object GetMaterial()
		{
			return m_Materiau;
		}

		public virtual IEFIAttribut Copie()
		{
			return new EFIGLMeshAttributManaged { m_Materiau = m_Materiau };
		}
	}
}
