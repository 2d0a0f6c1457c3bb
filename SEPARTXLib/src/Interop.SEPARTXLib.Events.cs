using System;
using System.Runtime.InteropServices;

namespace SEPARTXLib
{
    /// <summary>
    /// The coclass interface: the control's dispatch methods and its events.
    /// </summary>
    [Guid("E03935A3-FBAD-11D0-8AC7-0800362FB302"), CoClass(typeof(SEpartXClass)), ComImport]
    public interface SEpartX : _DSEpartX, _DSEpartXEvents_Event
    {
    }

    /// <summary>
    /// The .NET event view of _DSEpartXEvents; handlers are added through the event provider.
    /// </summary>
    [ComEventInterface(typeof(_DSEpartXEvents), typeof(_DSEpartXEvents_EventProvider)), TypeLibType((short)0x10), ComVisible(false)]
    public interface _DSEpartXEvents_Event
    {
        event _DSEpartXEvents_ReadyStateChangeEventHandler ReadyStateChange;
    }

    internal sealed partial class _DSEpartXEvents_EventProvider
    {
        event _DSEpartXEvents_ReadyStateChangeEventHandler _DSEpartXEvents_Event.ReadyStateChange
        {
            add { this.add_ReadyStateChange(value); }
            remove { this.remove_ReadyStateChange(value); }
        }

        /// <summary>
        /// Unadvises every sink still connected and releases the connection point.
        /// </summary>
#pragma warning disable 465
        public void Finalize()
#pragma warning restore 465
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DSEpartXEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                    {
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    }
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
