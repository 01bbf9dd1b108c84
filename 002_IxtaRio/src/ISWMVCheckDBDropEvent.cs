namespace IxtaRio
{
    
    
    /// <summary>
    /// Event qui va être envoyé pour connaitre les objets pouvant réagir aux événements database drop en cours
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("9C33B2CB-7BDC-4D0C-AF47-ED147B4BB0BB")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVCheckDBDropEvent
    {
        /// <summary>
        /// Indique le type d'événement pour envoi de néant si aucun objet ne réagit à l'opération proposée
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        SWMVDBDropEventID_e EventID
        {
            // The getter repeats the property's DispId 1; both attributes must stay equal for
            // late-bound reads.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispId(1)]
            get;
        }
    
        /// <summary>
        /// Retourne l'object droppé dans le modelview courant
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(4)]
        object DBDragObject
        {
            // Read-only and marshalled as IDispatch, so the dragged object reaches managed code as
            // a late-bound COM object that must be queried for its actual interface.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispId(4)]
            [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
            get;
        }
    }
    
}
