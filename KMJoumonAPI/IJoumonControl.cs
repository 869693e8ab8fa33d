/*
 * Declares the dual COM interface through which the control's device and template calls are made.
 * It is used both by CJoumonControlClass and through the CJoumonControl coclass interface, which
 * shares this Guid. A member's position fixes its vtable slot and its DispId fixes its late-bound
 * identity, so both must match the COM object's own interface. Strings cross as BStr and enums as
 * their numeric values. A failing HRESULT from the object surfaces as an exception rather than as
 * a return value.
 */
namespace KMJoumonAPI;

/// <summary>
/// A ComImport interface is dual by default, so the runtime calls through the vtable. Inserting,
/// removing or reordering members here, including the SecurityLevel accessors declared last, shifts
/// later slots and calls the wrong native method.
/// </summary>
[System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
[System.Runtime.InteropServices.Guid("1764EE8F-727A-4B76-AC4F-23E719B6A568")]
public interface IJoumonControl
{
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(1)]
    double GetVersion();

    /// <summary>
    /// Bool results are COM booleans converted by the runtime. A false result is distinct from a
    /// failure, which raises an exception instead.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(3)]
    bool SelectValidTemplate();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(4)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    string GetValidMatchingTemplate();

    /// <summary>
    /// The attribute order differs from CJoumonControlClass, but that has no effect; only the
    /// DispId value and the member position matter.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    [System.Runtime.InteropServices.DispId(5)]
    string GetValidStoredTemplate();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(6)]
    bool VerifyMatch([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string StoredTemplate);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(7)]
    void InitDevice();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(8)]
    bool OpenDevice();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(9)]
    bool CloseDevice();

    /// <summary>
    /// Timeout accepts 0 to 65535 because it is a ushort. The int returned is whatever the COM
    /// object reports, with no mapping to CaptureStatusEnum here.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(10)]
    int Capture([System.Runtime.InteropServices.In] ushort Timeout);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(11)]
    void Clear();

    /// <summary>
    /// Color and state travel as their numeric values: 110 to 130 for color and 210 to 230 for
    /// state.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(12)]
    bool SetLED([System.Runtime.InteropServices.In] LEDColorEnum color, [System.Runtime.InteropServices.In] LEDOnOffEnum isOn);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(13)]
    bool Beep();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(14)]
    bool CreateTemplate();

    /// <summary>
    /// Each call passes one BStr template, and the bool is the COM object's result for that call.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(18)]
    bool AddStoredTemplateForVerify([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string _StoredTemplate);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(19)]
    bool VerifyMatchN();

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(20)]
    void ClearForVerifyList();

    /// <summary>
    /// direction selects X86toPPC (0) or PPCtoX86 (1), and the converted template comes back as a
    /// new BStr.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    [System.Runtime.InteropServices.DispId(21)]
    string ConvertMfpStoredTemplate([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string MfpTemplate, [System.Runtime.InteropServices.In] ConvertDirectionEnum direction);

    /// <summary>
    /// sourceCpuType is sent as PowerPC 0 or Pentium 1 alongside the BStr template.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(22)]
    bool VerifyMatchMN([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string MatchingTemplate, [System.Runtime.InteropServices.In] TargetCPUEnum sourceCpuType);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(23)]
    [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)]
    string ConvertMfpMatchingTemplate([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string MfpTemplate, [System.Runtime.InteropServices.In] ConvertDirectionEnum direction);

    /// <summary>
    /// Result is the only by-reference parameter in the interface. Its starting value is passed in,
    /// and the method has no return value.
    /// </summary>
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(24)]
    void VerifyMatchB([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] [System.Runtime.InteropServices.In] string StoredTemplate, [System.Runtime.InteropServices.In] ref int Result);

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
    [System.Runtime.InteropServices.DispId(25)]
    bool CreateTemplateForTest();

    /// <summary>
    /// SecurityLevel is declared after every method, so its get and set take the last vtable slots
    /// even though its DispId is 2.
    /// </summary>
    [System.Runtime.InteropServices.DispId(2)]
    SecurityLevelEnum SecurityLevel
    {
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        get;
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        set;
    }
}
