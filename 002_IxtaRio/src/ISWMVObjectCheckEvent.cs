/*
 * Describes the read-only data a check event passes to a view object's CheckForEvent: which event
 * occurred and the keyboard state at that moment, both read from the COM object.
 */
namespace IxtaRio
{
    
    
    /// <summary>
    /// Check event
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("B2EB8A92-5CE6-4828-A80B-BA31846901B6")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface ISWMVObjectCheckEvent
    {
        /// <summary>
        /// Event ID Retrieval
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        MViewObjectEventID_e EventID
        {
            // The accessor repeats DispId 1 so that a late-bound read of EventID resolves to the
            // same ID as the vtable getter.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispId(1)]
            get;
        }
    
        /// <summary>
        /// Returns the keystate bitmap value for the keyboard state
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(4)]
        int KeyState
        {
            // The KeyState accessor pairs with DispId 4 the same way.
            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispId(4)]
            get;
        }
    }
    
}
