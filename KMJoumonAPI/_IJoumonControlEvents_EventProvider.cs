namespace KMJoumonAPI;

internal sealed partial class _IJoumonControlEvents_EventProvider
{
    event _IJoumonControlEvents_OnCaptureEventHandler _IJoumonControlEvents_Event.OnCapture
    {
        add => add_OnCapture(value);
        remove => remove_OnCapture(value);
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
            if (m_ConnectionPoint is not null)
            {
                foreach (_IJoumonControlEvents_SinkHelper sinkHelper in m_aEventSinkHelpers)
                    m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                _ = System.Runtime.InteropServices.Marshal.ReleaseComObject((object)m_ConnectionPoint);
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
        finally
        {
            System.Threading.Monitor.Exit(this);
        }
    }
}
