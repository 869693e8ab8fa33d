/*
 * Binds a COM class, identified by its Guid, to managed code. Creating it creates the COM object,
 * and each extern member has no managed body: the runtime forwards the call to that object.
 * Members repeat the DispIds of IJoumonControl, so late-bound and vtable callers reach the same
 * native method. The OnCapture event is wired through the connection-point provider named on
 * _IJoumonControlEvents_Event. The managed class keeps no fields of its own.
 */
namespace KMJoumonAPI;

/// <summary>
/// FCanCreate allows instantiation. ClassInterfaceType.None generates no class interface, so
/// callers go through the implemented interfaces. ComSourceInterfaces names the outgoing event
/// interface in a null-separated, double-null-terminated list, and that name must stay the full
/// name of _IJoumonControlEvents.
/// </summary>
[System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.Guid("A523FA77-E9AA-4161-98DE-4756DB6202A0")]
[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
[System.Runtime.InteropServices.ComSourceInterfaces("KMJoumonAPI._IJoumonControlEvents\0\0")]
public class CJoumonControlClass : IJoumonControl, CJoumonControl, _IJoumonControlEvents_Event
{
    /// <summary>
    /// InternalCall together with extern means the runtime dispatches the call to the COM object.
    /// Each DispId here must equal the one on the matching IJoumonControl member.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    public virtual extern double GetVersion();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    public virtual extern bool SelectValidTemplate();
    /// <summary>
    /// The BStr marshaling turns the returned COM string into a managed string, and the COM object
    /// defines its content.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(4)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    public virtual extern string GetValidMatchingTemplate();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(5)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    public virtual extern string GetValidStoredTemplate();
    /// <summary>
    /// StoredTemplate is sent as a BStr, and In marks it as one-way into the COM object.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(6)]
    public virtual extern bool VerifyMatch([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string StoredTemplate);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(7)]
    public virtual extern void InitDevice();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(8)]
    public virtual extern bool OpenDevice();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(9)]
    public virtual extern bool CloseDevice();
    /// <summary>
    /// Timeout is a ushort, so only 0 to 65535 can be passed, and the int result is handed back as
    /// the COM object reports it.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(10)]
    public virtual extern int Capture([System.Runtime.InteropServices.In] ushort Timeout);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(11)]
    public virtual extern void Clear();
    /// <summary>
    /// Both arguments are sent as their enum numbers; for example, Red with Lighting sends 120 and
    /// 210.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(12)]
    public virtual extern bool SetLED([System.Runtime.InteropServices.In] LEDColorEnum color, [System.Runtime.InteropServices.In] LEDOnOffEnum isOn);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(13)]
    public virtual extern bool Beep();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(14)]
    public virtual extern bool CreateTemplate();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(18)]
    public virtual extern bool AddStoredTemplateForVerify([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _StoredTemplate);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(19)]
    public virtual extern bool VerifyMatchN();
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(20)]
    public virtual extern void ClearForVerifyList();
    /// <summary>
    /// direction is sent as 0 or 1. An integer cast to the enum outside that range is still passed
    /// through unchanged, and a new BStr comes back.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(21)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    public virtual extern string ConvertMfpStoredTemplate([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string MfpTemplate, [System.Runtime.InteropServices.In] ConvertDirectionEnum direction);
    /// <summary>
    /// sourceCpuType is sent as 0 for PowerPC or 1 for Pentium.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(22)]
    public virtual extern bool VerifyMatchMN([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string MatchingTemplate, [System.Runtime.InteropServices.In] TargetCPUEnum sourceCpuType);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(23)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    public virtual extern string ConvertMfpMatchingTemplate([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string MfpTemplate, [System.Runtime.InteropServices.In] ConvertDirectionEnum direction);
    /// <summary>
    /// Declared void, so it reports through the by-reference Result. The caller supplies an int
    /// variable, and its starting value is passed in as well.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(24)]
    public virtual extern void VerifyMatchB([System.Runtime.InteropServices.In, System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string StoredTemplate, [System.Runtime.InteropServices.In] ref int Result);
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(25)]
    public virtual extern bool CreateTemplateForTest();
    /// <summary>
    /// SecurityLevel is a COM property at DispId 2, and both get and set go to the COM object. Its
    /// values come from SecurityLevelEnum, such as 30 for MIDDLE_LEVEL.
    /// </summary>
    [System.Runtime.InteropServices.DispId(2)]
    public virtual extern SecurityLevelEnum SecurityLevel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        set;
    }

    /// <summary>
    /// Adding or removing a handler on this extern event is routed to
    /// _IJoumonControlEvents_EventProvider, which advises a sink on the object's connection point.
    /// </summary>
    public virtual extern event _IJoumonControlEvents_OnCaptureEventHandler OnCapture;
}
