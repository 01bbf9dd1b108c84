namespace IxtaRio
{
    
    
    /// <summary>
    /// Cet interface est à implementer par toute classe devant réagir aux OLEdrop
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("AA79D576-34A9-4AE2-99E5-831E7572442C")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IEFI_SWMVOLEDropObject
    {
        /// <summary>
        /// Objet lançant un événement OLE Drop
        /// </summary>
        /// <param name="iEventArg">lien vers l'événement</param>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ProcessOLEDropEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVOLEDropEvent iEventArg);
    
        /// <summary>
        /// récupération des événements OLE drop
        /// </summary>
        /// <param name="iEventArg">lien vers l'événement</param>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckOLEDropEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVCheckOLEDropEvent iEventArg);
    }
}
