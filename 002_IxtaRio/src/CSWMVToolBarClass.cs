/*
 * Declares a managed wrapper for a COM toolbar object: the COM runtime creates the object, and
 * every method is forwarded to it rather than running managed code. The class combines the toolbar
 * members of ISWMVToolBar with the drawing and event members of IEFI_SWMViewObject. So one
 * instance can be sized and have buttons checked as a toolbar, and can also be handed to the model
 * view as a drawable object. Events raised by the COM object reach .NET handlers through the
 * _ISWMVToolBarEvents source interface.
 */
namespace IxtaRio
{
    /// <summary>
    /// The Guid is the class ID used to create the COM object when this class is constructed with
    /// new. ComSourceInterfaces names the event interface as a double-null-terminated list.
    /// ClassInterfaceType.None means COM clients see only the implemented interfaces and no
    /// generated class interface.
    /// </summary>
    [global::System.Runtime.InteropServices.Guid("7E7A1955-1032-42F5-B3C7-07DF6BE8B9F9")]
    [global::System.Runtime.InteropServices.ComSourceInterfaces("IxtaRio._ISWMVToolBarEvents\0\0")]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CSWMVToolBarClass : global::IxtaRio.ISWMVToolBar, global::IxtaRio.CSWMVToolBar, global::IxtaRio._ISWMVToolBarEvents_Event, global::IxtaRio.IEFI_SWMViewObject
    {
        /// <summary>
        /// virtual extern with InternalCall means there is no managed body; the runtime forwards
        /// the call to the COM object through the interface that declares the member.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void SetToolBarSize([global::System.Runtime.InteropServices.In] int NbRows, [global::System.Runtime.InteropServices.In] int NbColumns);
        
        /// <summary>
        /// get_Checked and set_Checked share DispId 4 because they are the read and write halves of
        /// one indexed Checked property. Late-bound callers reach both through that single ID,
        /// while C# callers invoke the two methods by name.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        public virtual extern bool get_Checked([global::System.Runtime.InteropServices.In] int index);
        
        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        public virtual extern void set_Checked([global::System.Runtime.InteropServices.In] int index, [global::System.Runtime.InteropServices.In] bool pVal);
        
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object get_CheckedPicture([global::System.Runtime.InteropServices.In] int index);
        
        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        public virtual extern void set_CheckedPicture([global::System.Runtime.InteropServices.In] int index, [global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pVal);
        
        /// <summary>
        /// These four view-object members carry no DispId here because their dispatch IDs come from
        /// IEFI_SWMViewObject, where DrawForGLSelection is 1. That 1 does not clash with
        /// SetToolBarSize's DispId 1, which belongs to ISWMVToolBar.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawForGLSelection();
        
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckForEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVObjectCheckEvent iCheckEventArg);
    
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ProcessEvent([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.ISWMVObjectEvent iEventArg);
        
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckDrawObject([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.CSWMVCheckDrawEvent iEventArg);
        
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawObject([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.Interface)] global::IxtaRio.CSWMVDrawEvent iEventArg);
    }
}
