namespace IxtaRio
{
    
    
    /// <summary>
    /// Event qui va être envoyé pour connaitre les objets pouvant réagir aux événements OLE drop en cours
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("994A6494-A9FF-4229-BCDD-F28788BAAC6E")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVCheckOLEDropEvent
    {
        /// <summary>
        /// Indique le type d'événement pour envoi de néant si aucun objet ne réagit à l'opération proposée
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        SWMVOLEDropEventID_e EventID
        {
            // Only the event kind is exposed here; unlike the database drop check, no dragged
            // object is offered, so a handler decides from EventID alone.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispId(1)]
            get;
        }
    }
    
}
