namespace IxtaRio
{
    
    
    /// <summary>
    /// Interface de la cotation 3D
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("DA0E22D2-AC89-4AFA-884A-DC3C41C43D2F")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVCotation
    {
        /// <summary>
        /// Set the color of the curve depicting the cote
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setColor([global::System.Runtime.InteropServices.In] double R, [global::System.Runtime.InteropServices.In] double G, [global::System.Runtime.InteropServices.In] double B, [global::System.Runtime.InteropServices.In] double alpha);
    
        /// <summary>
        /// set the position to the object supposed to be a point clicked at Z value in the mv stacking
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setPosition([global::System.Runtime.InteropServices.In] double X, [global::System.Runtime.InteropServices.In] double Y, [global::System.Runtime.InteropServices.In] double Z, [global::System.Runtime.InteropServices.In] int Reference);
    
        /// <summary>
        /// Retrieve position of the object supposed to be a point clicked at Z value in the mv stacking
        /// </summary>
        /// <param name="X">X position of the clicked point</param>
        /// <param name="Y">Y position of the clicked point</param>
        /// <param name="Z">Z position of the clicked point</param>
        /// <param name="Reference">Reference point for arrows</param>
        [global::System.Runtime.InteropServices.DispId(9)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void GetPosition(out double X, out double Y, out double Z, out int Reference);
    
        /// <summary>
        /// set the position of the exact points cotes are defined on
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(10)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setPointsCotation([global::System.Runtime.InteropServices.In] double X1, [global::System.Runtime.InteropServices.In] double Y1, [global::System.Runtime.InteropServices.In] double Z1, [global::System.Runtime.InteropServices.In] double X2, [global::System.Runtime.InteropServices.In] double Y2, [global::System.Runtime.InteropServices.In] double Z2);
    
        /// <summary>
        /// return the rectangle in pixels in the modelview that this dimension previously drew.  this could be usefull to know for editing text
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(18)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object GetPixelRect([global::System.Runtime.InteropServices.In, global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object pELVENO_SWModelView);
    
        /// <summary>
        /// Set the direction for the cotation radial (when the center is not provided), direction gives the direction from where the direction begins
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(20)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setDirectionCotation([global::System.Runtime.InteropServices.In] double X, [global::System.Runtime.InteropServices.In] double Y, [global::System.Runtime.InteropServices.In] double Z);
    
        /// <summary>
        /// Set the normale for the cotation radial, used to draw it in the right plane
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(21)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setNormaleCotation([global::System.Runtime.InteropServices.In] double X, [global::System.Runtime.InteropServices.In] double Y, [global::System.Runtime.InteropServices.In] double Z);
    
        /// <summary>
        /// set the color transparent of the picture
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(24)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setPictureTransparentColor([global::System.Runtime.InteropServices.In] int R, [global::System.Runtime.InteropServices.In] int G, [global::System.Runtime.InteropServices.In] int B);
    
        /// <summary>
        /// Each flag controls one extension point: ShowPt0 for the first point and ShowPt1 for the
        /// second point set through setPointsCotation.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(35)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setExtensionPointsVisibility([global::System.Runtime.InteropServices.In] bool ShowPt0, [global::System.Runtime.InteropServices.In] bool ShowPt1);
    
        /// <summary>
        /// set the position of the 3 points angular cotation define 1st => 0; 2 aligned points for the angle 1,2 ; clickpoint for 3rd point defining the radius
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(36)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setPointsCotationAngulaire([global::System.Runtime.InteropServices.In] double X0, [global::System.Runtime.InteropServices.In] double Y0, [global::System.Runtime.InteropServices.In] double Z0, [global::System.Runtime.InteropServices.In] double X1, [global::System.Runtime.InteropServices.In] double Y1, [global::System.Runtime.InteropServices.In] double Z1, [global::System.Runtime.InteropServices.In] double X2, [global::System.Runtime.InteropServices.In] double Y2, [global::System.Runtime.InteropServices.In] double Z2);
    
        /// <summary>
        /// sets the text outline value
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(48)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void setTextOutlineColor([global::System.Runtime.InteropServices.In] double R, [global::System.Runtime.InteropServices.In] double G, [global::System.Runtime.InteropServices.In] double B, [global::System.Runtime.InteropServices.In] double alpha);
        
        /// <summary>
        /// returns the selections that occurred during the last edit session
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(51)]
        [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object GetTextSelectionRect();
    }
    
}
