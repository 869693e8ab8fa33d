/*
 * Connects managed OnCapture handlers to the COM object's connection point. Each added handler
 * gets its own sink, advised on the point and kept in a list with its cookie. Removal finds the
 * sink by delegate equality and unadvises it, and the point is released once the list empties. The
 * point is looked up lazily on the first add, and add, remove and teardown all lock on the
 * provider instance.
 */
namespace KMJoumonAPI;

[System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
[System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
public sealed class _IJoumonControlEvents_SinkHelper : _IJoumonControlEvents
{
    public _IJoumonControlEvents_OnCaptureEventHandler m_OnCaptureDelegate;

    /// <summary>
    /// Cookie filled in by Advise and needed later by Unadvise to detach this sink.
    /// </summary>
    public int m_dwCookie;

    public void OnCapture(CaptureStatusEnum status)
    {
        // The delegate is assigned only after Advise returns, so an event arriving in that gap
        // sees null and is dropped.
        if (m_OnCaptureDelegate is not null)
            m_OnCaptureDelegate(status);
    }

    internal _IJoumonControlEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_OnCaptureDelegate = null;
    }
}

internal sealed class _IJoumonControlEvents_EventProvider : _IJoumonControlEvents_Event, System.IDisposable
{
    private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

    /// <summary>
    /// Holds one sink per add call, so a handler added twice has two entries.
    /// </summary>
    private System.Collections.ArrayList m_aEventSinkHelpers;

    private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

    private void Init()
    {
        // Looks up the point for the events interface by its Guid. The list is created here so it
        // exists exactly when the point does.
        System.Guid guid = typeof(_IJoumonControlEvents).GUID;
        m_ConnectionPointContainer.FindConnectionPoint(ref guid, out m_ConnectionPoint);
        m_aEventSinkHelpers = new System.Collections.ArrayList();
    }

    public void add_OnCapture(_IJoumonControlEvents_OnCaptureEventHandler handler)
    {
        System.Threading.Monitor.Enter(this);
        try
        {
            // The point is null before the first add and again after the last handler is removed,
            // so Init runs again when a handler is re-added.
            if (m_ConnectionPoint is null)
                Init();
            _IJoumonControlEvents_SinkHelper sinkHelper = new ();
            m_ConnectionPoint.Advise(sinkHelper, out sinkHelper.m_dwCookie);
            sinkHelper.m_OnCaptureDelegate = handler;
            m_aEventSinkHelpers.Add(sinkHelper);
        }
        finally
        {
            System.Threading.Monitor.Exit(this);
        }
    }

    public void remove_OnCapture(_IJoumonControlEvents_OnCaptureEventHandler handler)
    {
        System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers is not null)
            {
                int count = m_aEventSinkHelpers.Count;
                int i = 0;
                if (i < count)
                {
                    do
                    {
                        _IJoumonControlEvents_SinkHelper sinkHelper = (_IJoumonControlEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate equality compares target and method, and only the first match
                        // is removed. A handler added twice needs two removals, and an unknown
                        // handler changes nothing.
                        if (sinkHelper.m_OnCaptureDelegate is not null && sinkHelper.m_OnCaptureDelegate.Equals(handler))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // count was read before RemoveAt, so a value of 1 means the list is
                            // now empty. For example, adding one handler and then removing it
                            // releases the point and nulls both fields.
                            if (count <= 1)
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        i++;
                    } while (i < count);
                }
            }
        }
        finally
        {
            System.Threading.Monitor.Exit(this);
        }
    }

    event _IJoumonControlEvents_OnCaptureEventHandler _IJoumonControlEvents_Event.OnCapture
    {
        add => add_OnCapture(value);
        remove => remove_OnCapture(value);
    }

    /// <summary>
    /// A COM object passed here is cast by QueryInterface. Nothing is connected until the first
    /// add.
    /// </summary>
    public _IJoumonControlEvents_EventProvider(object connectionPointContainer)
    {
        m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainer;
    }

    /// <summary>
    /// Unadvises every sink still on the list and releases the connection point, under the same
    /// lock as add and remove.
    /// </summary>
    public void Finalize()
    {
        System.Threading.Monitor.Enter(this);
        try
        {
            // Null after every handler was removed or after a previous teardown, which makes
            // repeated calls do nothing.
            if (m_ConnectionPoint is not null)
            {
                foreach (_IJoumonControlEvents_SinkHelper sinkHelper in m_aEventSinkHelpers)
                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
        finally
        {
            System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Runs the same teardown, then tells the GC to skip finalization for this instance.
    /// </summary>
    public void Dispose()
    {
        Finalize();
        System.GC.SuppressFinalize(this);
    }
}
