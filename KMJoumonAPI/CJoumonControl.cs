namespace KMJoumonAPI;

/// <summary>
/// The coclass interface: `new CJoumonControl()` creates a CJoumonControlClass, and the object is
/// reached through IJoumonControl and its events.
/// </summary>
[System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.Guid("1764EE8F-727A-4B76-AC4F-23E719B6A568")]
[System.Runtime.InteropServices.CoClass(typeof(CJoumonControlClass))]
public interface CJoumonControl : IJoumonControl, _IJoumonControlEvents_Event
{
}

/// <summary>
/// The managed view of the event source; the runtime routes add and remove to the event provider.
/// </summary>
[System.Runtime.InteropServices.ComVisible(false)]
[System.Runtime.InteropServices.ComEventInterface(typeof(_IJoumonControlEvents), typeof(_IJoumonControlEvents_EventProvider))]
public interface _IJoumonControlEvents_Event
{
    event _IJoumonControlEvents_OnCaptureEventHandler OnCapture;
}
