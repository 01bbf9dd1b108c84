namespace IxtaRio
{
    
    
    /// <summary>
    /// Cet interface est à implementer par toute classe devant réagir aux événements database drop
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("D29A06AF-6C42-456D-90BD-B5A928FF7AAA")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IEFI_SWMVDBDropObject
    {
        /// <summary>
        /// Objet lançant un événement Database Drop
        /// </summary>
        /// <param name="iEventArg">lien vers l'événement</param>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ProcessDBDropEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVDBDropEvent iEventArg);
    
        /// <summary>
        /// récupération des événements database drop
        /// </summary>
        /// <param name="iEventArg">lien vers l'événement</param>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckDBDropEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVCheckDBDropEvent iEventArg);
    }
}
