namespace IxtaRio
{
    /// <summary>
    /// Définit l'interface d'un modelview
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("6C043BD7-DA26-475E-AB69-F68F30CACA90")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IEFI_SWModelView
    {
        /// <summary>
        /// active la vue passée en paramètre
        /// </summary>
        /// <param name="pDrawingView">modelView passé sous forme d'IDispatch</param>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ActivateDrawingView([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pDrawingView);
    
        /// <summary>
        /// Désactive le modelview
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeactivateDrawingView();
    
        /// <summary>
        /// Active la drop target du modelview
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool ActivateDropTarget();
    
        /// <summary>
        /// Désactive la drop target du modelview
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool DeactivateDropTarget();
    
        /// <summary>
        /// Replie l'arbre SW pour diminuer le nombre d'objets dans la table d'objets SW
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(6)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        bool CollapseSWTree();
    }
}
