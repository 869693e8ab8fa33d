/*
 * Defines the outgoing dispatch interface that the COM object calls, at DispId 1, to report a
 * capture status. It also defines the matching delegate type for managed OnCapture handlers.
 */
namespace KMJoumonAPI;

[System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
[System.Runtime.InteropServices.Guid("58D8DCE5-EE39-4EB6-881E-3490A7312083")]
public interface _IJoumonControlEvents
{
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    void OnCapture([System.Runtime.InteropServices.In] CaptureStatusEnum Status);
}

/// <summary>
/// Handlers receive the same CaptureStatusEnum the COM object sends, for example 1 for Timeout.
/// </summary>
[System.Runtime.InteropServices.ComVisible(false)]
public delegate void _IJoumonControlEvents_OnCaptureEventHandler([System.Runtime.InteropServices.In] CaptureStatusEnum Status);
