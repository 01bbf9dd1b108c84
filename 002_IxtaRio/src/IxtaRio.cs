#pragma warning disable 1591

namespace IxtaRio
{
    /// <summary>
    /// The FHidden type library flag keeps this sink out of type browsers. ClassInterfaceType.None
    /// means no class interface is generated, so COM callers reach it only through the event
    /// interface it implements.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType((System.Int16)((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)))]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _ISWMVCotationEvents_SinkHelper
        : _ISWMVCotationEvents
    {
        /// <summary>
        /// Holds a connection cookie as a plain int field. It is public, so code that connects or
        /// disconnects the sink can read and write it directly, with no locking.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The constructor is internal, so only code inside this assembly can create sink
        /// instances.
        /// </summary>
        internal _ISWMVCotationEvents_SinkHelper()
        {
            // This is an explicit assignment even though int fields already default to zero, so
            // the cookie starts at zero either way.
            m_dwCookie = 0;
        }
    }

    /// <summary>
    /// Follows the same pattern as the cotation sink, but for the toolbar event interface.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType((System.Int16)((System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)))]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _ISWMVToolBarEvents_SinkHelper
        : _ISWMVToolBarEvents
    {
        /// <summary>
        /// Each helper instance keeps its own cookie, so a toolbar connection's value must be
        /// stored here and not in a cotation sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal as well, so sinks of this type are also created only from inside this assembly.
        /// </summary>
        internal _ISWMVToolBarEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }
    }

    /// <summary>
    /// FCanCreate marks the class as creatable, so new on this type asks COM for the object
    /// registered under its Guid. Because there is no class interface, callers use it through
    /// IEFI_SWModelView or CEFI_SWModelView.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("2500327D-B5A4-44C8-8558-A6127B1960FF")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CEFI_SWModelViewClass
        : IEFI_SWModelView
        , CEFI_SWModelView
    {
        /// <summary>
        /// The drawing view is marshaled as IDispatch, so the argument must be a COM object
        /// exposing that interface. A false result is passed back as is, while a failing HRESULT
        /// surfaces as an exception through standard COM interop.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern bool ActivateDrawingView([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pDrawingView);

        /// <summary>
        /// Takes no argument, unlike its activation counterpart, so the COM side alone decides
        /// which view is affected.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern bool DeactivateDrawingView();

        /// <summary>
        /// DispId 3 is not used among these members. Dispatch IDs are fixed by the COM type and
        /// late-bound callers select methods by them, so they must not be renumbered.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern bool ActivateDropTarget();

        /// <summary>
        /// Both drop-target methods report success only through their bool result, so callers
        /// should check it rather than assume the state changed.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern bool DeactivateDropTarget();

        /// <summary>
        /// A parameterless call forwarded under dispatch ID 6; its whole effect happens inside the
        /// COM object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern bool CollapseSWTree();
    }

    /// <summary>
    /// A creatable proxy for the model view manager. Nothing in the managed layer enforces that
    /// Init is called before the other members.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("03E58967-6DA2-4248-83A3-A5DF618006F6")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CEFI_SWModelViewMgrClass
        : IEFI_SWModelViewMgr
        , CEFI_SWModelViewMgr
    {
        /// <summary>
        /// The host object is marshaled as IDispatch. Because the method returns nothing, a
        /// rejected argument can only be reported through a failing HRESULT, which interop raises
        /// as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void Init([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pSldWorks);

        /// <summary>
        /// Sends a model view and a view object, both as IDispatch, and gets back a
        /// CEFI_SWModelView interface pointer, which interop wraps for managed use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CEFI_SWModelView Append([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelView, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iSWMVObject);

        /// <summary>
        /// Takes only the model view, whereas RemoveModelViewObject also names one view object
        /// alongside the view.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void Remove([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelView);

        /// <summary>
        /// Both arguments are IDispatch objects, passed in the same view-then-object order used by
        /// Append.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern void RemoveModelViewObject([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelView, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelViewObject);

        /// <summary>
        /// Returns a popup interface pointer and takes no ID argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CSWMVPopUp CreatePopUp();

        /// <summary>
        /// Looks up a popup by integer ID, the same key that RemovePopUp takes, and wraps the
        /// returned interface pointer for managed use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CSWMVPopUp GetPopUp([System.Runtime.InteropServices.In] int ID);

        /// <summary>
        /// The bool result is the COM side's answer for the given ID, so an unknown ID does not by
        /// itself raise an exception here.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern bool RemovePopUp([System.Runtime.InteropServices.In] int ID);

        /// <summary>
        /// Takes no ID and acts on the popups as a whole, with the outcome reported as a bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern bool ClearPopUps();

        /// <summary>
        /// Uses DispId 10, with no 9 among these members. The model document comes ahead of the
        /// model view and the view object, all three as IDispatch, and the return type is the same
        /// CEFI_SWModelView as Append.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CEFI_SWModelView Append2([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelDoc2, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iModelView, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object iSWMVObject);
    }

    /// <summary>
    /// A creatable proxy for a bitmap view object. Besides its own members, it implements
    /// IEFI_SWMViewObject, the set of drawing and event members it shares with CSWMVCotationClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("755F3810-5777-405A-B222-3C105BEF773B")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CSWMVBitmapClass
        : ISWMVBitmap
        , CSWMVBitmap
        , IEFI_SWMViewObject
    {
        /// <summary>
        /// Takes three double coordinates, the same triple that GetPosition passes back through
        /// reference parameters.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void setPosition([System.Runtime.InteropServices.In] double X, [System.Runtime.InteropServices.In] double Y, [System.Runtime.InteropServices.In] double Z);

        /// <summary>
        /// Transparent color components are ints here, while the cotation's setColor takes doubles
        /// plus alpha. The shown code sets no range for either.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern void setTransparentColor([System.Runtime.InteropServices.In] int R, [System.Runtime.InteropServices.In] int G, [System.Runtime.InteropServices.In] int B);

        /// <summary>
        /// Takes two coordinates, unlike the three of setPosition, so this origin has no Z
        /// component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern void setOrigine([System.Runtime.InteropServices.In] double X, [System.Runtime.InteropServices.In] double Y);

        /// <summary>
        /// Returns an untyped IDispatch object, so callers must cast or late-bind the result before
        /// using it as a bitmap.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object Copie();

        /// <summary>
        /// Uses ref parameters with the In attribute, so C# requires each variable to be assigned
        /// before the call, unlike the out parameters of the cotation's GetPosition.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        public virtual extern void GetPosition([System.Runtime.InteropServices.In] ref double X, [System.Runtime.InteropServices.In] ref double Y, [System.Runtime.InteropServices.In] ref double Z);

        /// <summary>
        /// This and the three members below carry no DispId attribute; they are the
        /// IEFI_SWMViewObject members shared with the cotation class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawForGLSelection();

        /// <summary>
        /// Receives an ISWMVObjectCheckEvent, whose read-only EventID and KeyState are exposed by
        /// CSWMVObjectCheckEventClass further down.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckForEvent([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ISWMVObjectCheckEvent iCheckEventArg);

        /// <summary>
        /// Takes the broader ISWMVObjectEvent, which CSWMVObjectCheckEventClass also implements, so
        /// a check-event object fits this parameter type as well.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ProcessEvent([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ISWMVObjectEvent iEventArg);

        /// <summary>
        /// Takes the CSWMVCheckDrawEvent interface type, marshaled as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckDrawObject([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CSWMVCheckDrawEvent iEventArg);

        /// <summary>
        /// All four shared members return void, so only a failing HRESULT, raised as an exception,
        /// reports a problem to the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawObject([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CSWMVDrawEvent iEventArg);
    }

    /// <summary>
    /// A creatable proxy for a database drop check event. Its properties are explicit
    /// implementations of ISWMVCheckDBDropEvent, so they are reachable only after casting to that
    /// interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("6C01947B-4A55-4278-814E-3F22CAAC4769")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CSWMVCheckDBDropEventClass
        : ISWMVDBDropEvent
        , CSWMVCheckDBDropEvent
        , ISWMVCheckDBDropEvent
    {
        /// <summary>
        /// Read-only because only a getter exists, so the event kind comes from the COM object and
        /// managed code cannot set it.
        /// </summary>
        extern SWMVDBDropEventID_e ISWMVCheckDBDropEvent.EventID
        {
            // The getter is extern, so each read goes to the COM property rather than to a managed
            // field.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        /// <summary>
        /// The dragged object is typed only as object, so callers must cast or late-bind it.
        /// </summary>
        extern object ISWMVCheckDBDropEvent.DBDragObject
        {
            // The MarshalAs attribute sits on the getter's return, because the property value is
            // what the getter returns, marshaled as IDispatch.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
            get;
        }
    }

    /// <summary>
    /// Has the same shape as the database drop check event but exposes only EventID, typed
    /// SWMVOLEDropEventID_e, with no dragged-object property.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("31BD43E6-0940-4235-9451-FA8D5349BD4A")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CSWMVCheckOLEDropEventClass
        : ISWMVOLEDropEvent
        , CSWMVCheckOLEDropEvent
        , ISWMVCheckOLEDropEvent
    {
        /// <summary>
        /// This is an explicit implementation, so code holding the class type must cast to
        /// ISWMVCheckOLEDropEvent to read it.
        /// </summary>
        extern SWMVOLEDropEventID_e ISWMVCheckOLEDropEvent.EventID
        {
            // The extern getter forwards every read to the COM object.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
    }

    /// <summary>
    /// A creatable proxy for a cotation view object that also raises events. ComSourceInterfaces
    /// names IxtaRio._ISWMVCotationEvents as its source interface, written as a fully qualified
    /// name followed by the double null terminator this attribute's string form expects.
    /// _ISWMVCotationEvents_Event is the interface managed subscribers use for those events.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("EE818934-D45C-461B-8819-58DAFA68C67F")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [System.Runtime.InteropServices.ComSourceInterfaces("IxtaRio._ISWMVCotationEvents\0\0")]
    public class CSWMVCotationClass
        : ISWMVCotation
        , CSWMVCotation
        , _ISWMVCotationEvents_Event
        , IEFI_SWMViewObject
    {
        /// <summary>
        /// Takes color components and alpha as four doubles; setTextOutlineColor uses the same
        /// layout.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(1)]
        public virtual extern void setColor([System.Runtime.InteropServices.In] double R, [System.Runtime.InteropServices.In] double G, [System.Runtime.InteropServices.In] double B, [System.Runtime.InteropServices.In] double alpha);

        /// <summary>
        /// Adds an int Reference to the three coordinates. GetPosition returns all four, so
        /// restoring a saved position means passing its Reference back as well.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern void setPosition([System.Runtime.InteropServices.In] double X, [System.Runtime.InteropServices.In] double Y, [System.Runtime.InteropServices.In] double Z, [System.Runtime.InteropServices.In] int Reference);

        /// <summary>
        /// Uses out parameters, so callers need not initialize the variables, and each one is
        /// assigned on return.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(9)]
        public virtual extern void GetPosition(out double X, out double Y, out double Z, out int Reference);

        /// <summary>
        /// Takes two points, each as three doubles; the angular variant below takes three points.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(10)]
        public virtual extern void setPointsCotation([System.Runtime.InteropServices.In] double X1, [System.Runtime.InteropServices.In] double Y1, [System.Runtime.InteropServices.In] double Z1, [System.Runtime.InteropServices.In] double X2, [System.Runtime.InteropServices.In] double Y2, [System.Runtime.InteropServices.In] double Z2);

        /// <summary>
        /// Takes a model view as IDispatch and returns an untyped IDispatch object, which callers
        /// must cast or late-bind.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(18)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object GetPixelRect([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pELVENO_SWModelView);

        /// <summary>
        /// Takes the direction as a three-double vector.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(20)]
        public virtual extern void setDirectionCotation([System.Runtime.InteropServices.In] double X, [System.Runtime.InteropServices.In] double Y, [System.Runtime.InteropServices.In] double Z);

        /// <summary>
        /// Takes the normal in the same three-double vector form as the direction.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(21)]
        public virtual extern void setNormaleCotation([System.Runtime.InteropServices.In] double X, [System.Runtime.InteropServices.In] double Y, [System.Runtime.InteropServices.In] double Z);

        /// <summary>
        /// Uses int components, like the bitmap's setTransparentColor and unlike the double
        /// components of setColor.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(24)]
        public virtual extern void setPictureTransparentColor([System.Runtime.InteropServices.In] int R, [System.Runtime.InteropServices.In] int G, [System.Runtime.InteropServices.In] int B);

        /// <summary>
        /// Both flags are passed in every call, so changing one point's visibility needs the other
        /// point's current value too.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(35)]
        public virtual extern void setExtensionPointsVisibility([System.Runtime.InteropServices.In] bool ShowPt0, [System.Runtime.InteropServices.In] bool ShowPt1);

        /// <summary>
        /// Takes nine doubles in point order: X0, Y0, Z0, then X1, Y1, Z1, then X2, Y2, Z2, passed
        /// unchanged to the COM side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(36)]
        public virtual extern void setPointsCotationAngulaire([System.Runtime.InteropServices.In] double X0, [System.Runtime.InteropServices.In] double Y0, [System.Runtime.InteropServices.In] double Z0, [System.Runtime.InteropServices.In] double X1, [System.Runtime.InteropServices.In] double Y1, [System.Runtime.InteropServices.In] double Z1, [System.Runtime.InteropServices.In] double X2, [System.Runtime.InteropServices.In] double Y2, [System.Runtime.InteropServices.In] double Z2);

        /// <summary>
        /// Uses the same R, G, B, alpha double layout as setColor.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(48)]
        public virtual extern void setTextOutlineColor([System.Runtime.InteropServices.In] double R, [System.Runtime.InteropServices.In] double G, [System.Runtime.InteropServices.In] double B, [System.Runtime.InteropServices.In] double alpha);

        /// <summary>
        /// Takes no argument, unlike GetPixelRect, which takes a view, and also returns an untyped
        /// IDispatch object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(51)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        public virtual extern object GetTextSelectionRect();

        /// <summary>
        /// From here on the members match the bitmap class's IEFI_SWMViewObject members one for
        /// one, again without DispId attributes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawForGLSelection();

        /// <summary>
        /// Has the same ISWMVObjectCheckEvent parameter as the bitmap's version, so one check-event
        /// object fits either view object.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckForEvent([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ISWMVObjectCheckEvent iCheckEventArg);

        /// <summary>
        /// Takes ISWMVObjectEvent, as in the bitmap class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ProcessEvent([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] ISWMVObjectEvent iEventArg);

        /// <summary>
        /// Receives the CSWMVCheckDrawEvent interface, marshaled as an interface pointer.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void CheckDrawObject([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CSWMVCheckDrawEvent iEventArg);

        /// <summary>
        /// Returns void, so a drawing failure reaches the caller only as an exception raised from a
        /// failing HRESULT.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void DrawObject([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] CSWMVDrawEvent iEventArg);
    }

    /// <summary>
    /// A creatable proxy implementing ISWMVObjectCheckEvent, the interface that CheckForEvent
    /// takes. Its two properties are explicit implementations, reachable only through that
    /// interface.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("9AD19B28-009A-4979-BDBB-74E2AA0A0D5E")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class CSWMVObjectCheckEventClass
        : ISWMVObjectEvent
        , CSWMVObjectCheckEvent
        , ISWMVObjectCheckEvent
    {
        /// <summary>
        /// Exposes the event kind as MViewObjectEventID_e, read-only.
        /// </summary>
        extern MViewObjectEventID_e ISWMVObjectCheckEvent.EventID
        {
            // The extern getter forwards every read to the COM object.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }

        /// <summary>
        /// Exposes the key state as a raw int; the shown code defines no names for its bits.
        /// </summary>
        extern int ISWMVObjectCheckEvent.KeyState
        {
            // Like EventID, this has only a getter, so managed code cannot change it.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
    }

    /// <summary>
    /// A popup menu proxy. Unlike the other COM classes here it has no TypeLibType attribute, so it
    /// carries no FCanCreate flag; in this code, popups come from the manager's CreatePopUp and
    /// GetPopUp.
    /// </summary>
    [System.Runtime.InteropServices.ComImport()]
    [System.Runtime.InteropServices.Guid("2EF9F533-7E0D-420F-8DC5-14C881BFBF60")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class CSWMVPopUpClass
        : ISWMVPopUp
        , CSWMVPopUp
    {
        /// <summary>
        /// Takes an item ID, BSTR text and a picture passed as IUnknown. The ID is the key later
        /// given to ChangeMenuItemText, DisableMenuItem, EnableMenuItem and ChangeMenuItemBitmap.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(2)]
        public virtual extern bool AppendMenuItem([System.Runtime.InteropServices.In] int ID, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)] object pIPicture);

        /// <summary>
        /// A separator takes no ID, so the ID-based methods below cannot address it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(3)]
        public virtual extern bool AppendSeparator();

        /// <summary>
        /// Works like AppendMenuItem, but the image is a bitmap handle passed as an int instead of
        /// an IUnknown picture.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(4)]
        public virtual extern bool AppendMenuItem2([System.Runtime.InteropServices.In] int ID, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [System.Runtime.InteropServices.In] int hbitmap);

        /// <summary>
        /// The new text is marshaled as a BSTR, as in the append methods, and the item is found by
        /// its ID.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(5)]
        public virtual extern bool ChangeMenuItemText([System.Runtime.InteropServices.In] int ID, [System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string NewText);

        /// <summary>
        /// Disabling and enabling are separate calls rather than one flag, each keyed by the item
        /// ID and returning bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(6)]
        public virtual extern bool DisableMenuItem([System.Runtime.InteropServices.In] int ID);

        /// <summary>
        /// The counterpart of DisableMenuItem, taking the same ID.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(7)]
        public virtual extern bool EnableMenuItem([System.Runtime.InteropServices.In] int ID);

        /// <summary>
        /// Takes the bitmap handle as an int, matching AppendMenuItem2, so an item added with an
        /// IUnknown picture is changed here through a handle instead.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispId(8)]
        public virtual extern bool ChangeMenuItemBitmap([System.Runtime.InteropServices.In] int ID, [System.Runtime.InteropServices.In] int hbitmap);
    }
}
