namespace IxtaRio
{
    
    
    /// <summary>
    /// Cet interface est à implementer par toute classe dessinable dans le model view
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("54CDAAB9-112F-479F-BD3B-71FF5E4972AD")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface IEFI_SWMViewObject
    {
        /// <summary>
        /// Function to override to draw object for GL selection
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DrawForGLSelection();
    
        /// <summary>
        /// function to test object if it's clicked in the display
        /// </summary>
        /// <param name="iCheckEventArg">class  containing information on the event</param>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckForEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVObjectCheckEvent iCheckEventArg);
    
        /// <summary>
        /// Function to process the arrived event
        /// </summary>
        /// <param name="iEventArg">class containing information on the event</param>
        [global::System.Runtime.InteropServices.DispId(3)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ProcessEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVObjectEvent iEventArg);
        
        /// <summary>
        /// Function called by the server to check whether an object should draw itself
        /// </summary>
        /// <param name="iEventArg">CSWMVCheckDrawEvent class containing info on the redraw request</param>
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckDrawObject([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.CSWMVCheckDrawEvent iEventArg);
    
        /// <summary>
        /// function called by the server when the object should draw itself
        /// </summary>
        /// <param name="iEventArg">DrawEvent structure containing informations on the draw to be done</param>
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void DrawObject([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.CSWMVDrawEvent iEventArg);
    }
}
