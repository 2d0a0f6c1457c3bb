/*
 * Declares the managed view of a COM control: a dispatch interface with six methods, an event
 * interface with a single ReadyStateChange callback, a class that forwards calls to the COM
 * object, and a provider that connects .NET delegates to the object's COM connection point. Adding
 * a handler finds the connection point on first use, wraps the delegate in a sink object, advises
 * the sink and keeps it with its cookie. The COM object then calls the sink, which invokes the
 * delegate. Removing a handler finds its sink by delegate equality and unadvises it, and removing
 * the last one releases the connection point.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Threading;
using stdole;

namespace SEPARTXLib
{
    /// <summary>
    /// Outgoing interface the COM object calls on each advised sink, with the member matched by its
    /// DispId.
    /// </summary>
    [
        TypeLibType((short)0x1000),
        InterfaceType((short)2),
        Guid("E03935A4-FBAD-11D0-8AC7-0800362FB302"),
        ComImport
    ]
    public interface _DSEpartXEvents
    {
        [DispId(-609), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ReadyStateChange(int ReadyState);
    }

    /// <summary>
    /// Every member is extern with no managed body, so each call goes to the COM object through the
    /// DispId on it, and those DispIds must match the ones in _DSEpartX.
    /// </summary>
    [ClassInterface((short)0), ComSourceInterfaces("SEPARTXLib._DSEpartXEvents\0\0"), Guid("E03935A5-FBAD-11D0-8AC7-0800362FB302"), TypeLibType((short)0x22), ComImport]
public class SEpartXClass : _DSEpartX, SEpartX, _DSEpartXEvents_Event
    {
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Fit();
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void Redraw();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool CopyEMFToClipboard();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void PrintOut([MarshalAs(UnmanagedType.Struct), In, Optional] object NoPrintDialog);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern bool SaveImageAs();
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        public virtual extern event _DSEpartXEvents_ReadyStateChangeEventHandler ReadyStateChange;
    }

    /// <summary>
    /// ComVisible(false) keeps the handler delegate out of what is exposed to COM.
    /// </summary>
    [ComVisible(false)]
public delegate void _DSEpartXEvents_ReadyStateChangeEventHandler(int ReadyState);

    [TypeLibType((short)0x1010), Guid("E03935A3-FBAD-11D0-8AC7-0800362FB302"), InterfaceType((short)2), ComImport]
    public interface _DSEpartX
    {
        [DispId(8), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Fit();
        [DispId(9), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void Redraw();
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool CopyEMFToClipboard();
        [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void PrintOut([MarshalAs(UnmanagedType.Struct), In, Optional] object NoPrintDialog);
        [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        bool SaveImageAs();
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void AboutBox();
    }

    /// <summary>
    /// Sink object handed to the connection point, so one instance exists per added handler.
    /// </summary>
    [ClassInterface((short)0), TypeLibType((short)0x10)]
    public sealed class _DSEpartXEvents_SinkHelper : _DSEpartXEvents
    {
        /// <summary>
        /// Stays null until add_ReadyStateChange assigns it after Advise returns.
        /// </summary>
        public _DSEpartXEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;
        /// <summary>
        /// Cookie from Advise, which Unadvise needs to disconnect this exact sink.
        /// </summary>
        public int m_dwCookie;

        public void ReadyStateChange(int a)
        {
            // A callback that arrives before the delegate is assigned, or after it is cleared, is
            // silently dropped.
            if (this.m_ReadyStateChangeDelegate != null)
            {
                this.m_ReadyStateChangeDelegate.Invoke(a);
            }
        }

        internal _DSEpartXEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ReadyStateChangeDelegate = null;
        }
    }

    internal sealed partial class _DSEpartXEvents_EventProvider : _DSEpartXEvents_Event, IDisposable
    {
        /// <summary>
        /// Live sinks in the order they were added, null before Init and again after the last
        /// handler is removed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Called only under the lock and only when no connection point is held, so an add after
        /// all handlers were removed looks the point up again and starts a fresh list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The IID of the outgoing interface whose connection point is requested from the
            // container.
            Guid iID = new Guid(new byte[] { 0xa4, 0x35, 0x39, 0xe0, 0xad, 0xfb, 0xd0, 0x11, 0x8a, 0xc7, 8, 0, 0x36, 0x2f, 0xb3, 2 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref iID, out pCP);
            this.m_ConnectionPoint = (System.Runtime.InteropServices.ComTypes.IConnectionPoint)pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public void add_ReadyStateChange(_DSEpartXEvents_ReadyStateChangeEventHandler value)
        {
            _DSEpartXEvents_SinkHelper item;
            int num;
            bool lockTaken = false;
            try
            {
                // Locks on the provider itself, so adds and removes cannot interleave on the list
                // or the connection point.
                Monitor.Enter(this, ref lockTaken);
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                item = new _DSEpartXEvents_SinkHelper();
                num = 0;
                // Advise runs before the delegate is stored, so a callback during this gap reaches
                // a sink with a null delegate.
                this.m_ConnectionPoint.Advise(item, out num);
                item.m_dwCookie = num;
                item.m_ReadyStateChangeDelegate = value;
                this.m_aEventSinkHelpers.Add(item);
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        public void Dispose()
        {
            this.Finalize();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Searches the sinks in order and removes only the first whose delegate equals value. An
        /// unknown delegate, or a provider with no sinks, leaves everything unchanged.
        /// </summary>
        public void remove_ReadyStateChange(_DSEpartXEvents_ReadyStateChangeEventHandler value)
        {
            _DSEpartXEvents_SinkHelper helper;
            int count;
            bool lockTaken = false;
            try
            {
                Monitor.Enter(this, ref lockTaken);
                if (this.m_aEventSinkHelpers != null)
                {
                    count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            helper = (_DSEpartXEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if ((helper.m_ReadyStateChangeDelegate != null) && helper.m_ReadyStateChangeDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count was taken before RemoveAt, so a value of 1 or less means
                                // the list is now empty. With one handler, for example, count is
                                // 1, the removal leaves 0, and the point is released and nulled so
                                // that the next add runs Init.
                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                if (lockTaken)
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Only casts the object, which throws InvalidCastException if it is not a connection point
        /// container, and defers the connection point lookup to the first add.
        /// </summary>
        public _DSEpartXEvents_EventProvider(object connectionPointContainer)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainer;
        }
    }
}
