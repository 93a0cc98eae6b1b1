/*
 * Declares the .NET view of a COM component: a creatable class whose members are bound by DispId,
 * its dual incoming interface, its dispatch-only outgoing interface, and the code that turns that
 * outgoing interface into ordinary .NET events. Calls from .NET reach the component through the
 * extern members of WcViewerClass. Events run the other way. Subscribing reaches
 * _IWcViewerEvents_EventProvider, which finds the component's connection point for
 * _IWcViewerEvents on first use, then creates and advises one _IWcViewerEvents_SinkHelper per
 * handler, so the component calls the helper and the helper calls the handler. The provider's
 * connection point and helper list are shared by all seven events and guarded by one lock. They
 * are released together when the last helper is removed, or when the provider is disposed or
 * finalized.
 */
namespace EltaBex
{
    using System.Runtime.InteropServices;
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// The creatable class behind the WcViewer coclass interface. Every member is extern, so each
    /// call goes to the COM object, and the DispId on each member must match the component's own.
    /// The ComSourceInterfaces string names _IWcViewerEvents as the outgoing interface, and its
    /// seven notices surface as the events at the end of this class.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("EltaBex._IWcViewerEvents\0\0"), Guid("9D39223E-AE8E-11D4-8FD3-00D0B7730277"), TypeLibType(TypeLibTypeFlags.FCanCreate), ComImport]
    public class WcViewerClass : IWcViewer, WcViewer, _IWcViewerEvents_Event
    {
        /// <summary>
        /// DispIds run from 1 to 21 in the same order as IWcViewer. A DispId that differs from the
        /// component's sends a late-bound call to another member, or the call fails.
        /// </summary>
        [DispId(1)]
        public virtual extern int AppName { get; set; }
        [DispId(2)]
        public virtual extern string UserName { get; set; }
        [DispId(3)]
        public virtual extern int Age { get; set; }
        [DispId(4)]
        public virtual extern string TargetName { get; set; }
        [DispId(5)]
        public virtual extern string RoomName { get; set; }
        /// <summary>
        /// Token has no getter, so it can only be written. Server and Cobrand below are write-only
        /// in the same way.
        /// </summary>
        [DispId(6)]
        public virtual extern string Token { set; }
        /// <summary>
        /// IsReceiving and IsPaused are declared with no parameters and no return value, so a
        /// caller gets nothing back from them through this class.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        public virtual extern void IsReceiving();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(8)]
        public virtual extern void Receive();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        public virtual extern void Abort();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(10)]
        public virtual extern void IsPaused();
        /// <summary>
        /// The int is marshalled into the component only; nothing comes back through it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        public virtual extern void Pause([In] int bPause);
        [DispId(12)]
        public virtual extern string CountryCode { get; set; }
        /// <summary>
        /// Width and Height have no setter, so a caller can only read them here.
        /// </summary>
        [DispId(13)]
        public virtual extern int Width { get; }
        [DispId(14)]
        public virtual extern int Height { get; }
        [DispId(15)]
        public virtual extern int Zoom { get; set; }
        [DispId(16)]
        public virtual extern int ISP { get; set; }
        [DispId(17)]
        public virtual extern string Server { set; }
        /// <summary>
        /// FrameRate and Bandwidth come back as single-precision floats, while Peer2Peer below
        /// comes back as an int.
        /// </summary>
        [DispId(18)]
        public virtual extern float FrameRate { get; }
        [DispId(19)]
        public virtual extern float Bandwidth { get; }
        [DispId(20)]
        public virtual extern int Peer2Peer { get; }
        [DispId(21)]
        public virtual extern string Cobrand { set; }
        /// <summary>
        /// Subscribing to any of these events goes to _IWcViewerEvents_EventProvider. The
        /// ComEventInterface attribute on _IWcViewerEvents_Event ties the provider to these events.
        /// </summary>
        public virtual extern event _IWcViewerEvents_OnConnectionStatusChangedEventHandler OnConnectionStatusChanged;
        public virtual extern event _IWcViewerEvents_OnFinishedReceivingEventHandler OnFinishedReceiving;
        public virtual extern event _IWcViewerEvents_OnReceivedImageEventHandler OnReceivedImage;
        public virtual extern event _IWcViewerEvents_OnResizeEventHandler OnResize;
        public virtual extern event _IWcViewerEvents_OnRButtonDownEventHandler OnRButtonDown;
        public virtual extern event _IWcViewerEvents_OnSuperModeChangedEventHandler OnSuperModeChanged;
        public virtual extern event _IWcViewerEvents_OnHideSuperEventHandler OnHideSuper;
    }

    /// <summary>
    /// Each delegate has the same parameters, in the same order, as the matching method of
    /// _IWcViewerEvents, so a sink helper passes its arguments straight through. ComVisible(false)
    /// keeps the delegates out of the assembly's COM view.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnConnectionStatusChangedEventHandler(int iStatusCode);

    /// <summary>
    /// Gets the iErrCode that the component passes to OnFinishedReceiving, unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnFinishedReceivingEventHandler(int iErrCode);

    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnHideSuperEventHandler(int bHideSuper);

    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnRButtonDownEventHandler();

    /// <summary>
    /// Takes iImageLen first and tTimeStamp second, the order in which OnReceivedImage of
    /// _IWcViewerEvents passes them.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnReceivedImageEventHandler(int iImageLen, int tTimeStamp);

    /// <summary>
    /// Width comes before height, as in OnResize of _IWcViewerEvents.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnResizeEventHandler(int iNewWidth, int iNewHeight);

    [ComVisible(false)]
    public delegate void _IWcViewerEvents_OnSuperModeChangedEventHandler(int bSuper);

    /// <summary>
    /// The component's outgoing interface. Because it is IDispatch-only, the component fires it
    /// through Invoke with DispIds 1 to 7. Those DispIds, not the order of the methods, choose
    /// which sink method runs, so they must match the component's.
    /// </summary>
    [Guid("9D39223F-AE8E-11D4-8FD3-00D0B7730277"), TypeLibType(TypeLibTypeFlags.FDispatchable), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IWcViewerEvents
    {
        /// <summary>
        /// DispIds 1 to 7 pair one-to-one with the seven events of _IWcViewerEvents_Event and the
        /// seven delegate fields of the sink helper.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(1)]
        void OnConnectionStatusChanged(int iStatusCode);
        [DispId(2), MethodImpl(MethodImplOptions.InternalCall)]
        void OnFinishedReceiving(int iErrCode);
        [DispId(3), MethodImpl(MethodImplOptions.InternalCall)]
        void OnReceivedImage(int iImageLen, int tTimeStamp);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(4)]
        void OnResize(int iNewWidth, int iNewHeight);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(5)]
        void OnRButtonDown();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(6)]
        void OnSuperModeChanged(int bSuper);
        [DispId(7), MethodImpl(MethodImplOptions.InternalCall)]
        void OnHideSuper(int bHideSuper);
    }

    /// <summary>
    /// The component's incoming interface, flagged dual and dispatchable. With no InterfaceType
    /// attribute it is treated as dual, so both the declaration order of its members, which sets
    /// their vtable slots, and their DispIds must match the component.
    /// </summary>
    [Guid("9D39223D-AE8E-11D4-8FD3-00D0B7730277"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
    public interface IWcViewer
    {
        [DispId(1)]
        int AppName { get; set; }
        [DispId(2)]
        string UserName { get; set; }
        [DispId(3)]
        int Age { get; set; }
        [DispId(4)]
        string TargetName { get; set; }
        [DispId(5)]
        string RoomName { get; set; }
        [DispId(6)]
        string Token { set; }
        /// <summary>
        /// IsReceiving and IsPaused return nothing here, the same as in WcViewerClass.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(7)]
        void IsReceiving();
        [DispId(8), MethodImpl(MethodImplOptions.InternalCall)]
        void Receive();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(9)]
        void Abort();
        [DispId(10), MethodImpl(MethodImplOptions.InternalCall)]
        void IsPaused();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(11)]
        void Pause([In] int bPause);
        [DispId(12)]
        string CountryCode { get; set; }
        [DispId(13)]
        int Width { get; }
        [DispId(14)]
        int Height { get; }
        [DispId(15)]
        int Zoom { get; set; }
        [DispId(16)]
        int ISP { get; set; }
        [DispId(17)]
        string Server { set; }
        [DispId(18)]
        float FrameRate { get; }
        [DispId(19)]
        float Bandwidth { get; }
        [DispId(20)]
        int Peer2Peer { get; }
        [DispId(21)]
        string Cobrand { set; }
    }

    /// <summary>
    /// Coclass interface: the type that code names to create the component.
    /// </summary>
    [ComImport, Guid("9D39223D-AE8E-11D4-8FD3-00D0B7730277"), CoClass(typeof(WcViewerClass))]
    public interface WcViewer : IWcViewer, _IWcViewerEvents_Event
    {
    }

    /// <summary>
    /// The component's notices as .NET events; the provider advises one helper per handler.
    /// </summary>
    [ComEventInterface(typeof(_IWcViewerEvents), typeof(_IWcViewerEvents_EventProvider)), ComVisible(false)]
    public interface _IWcViewerEvents_Event
    {
        /// <summary>
        /// Each event has the name and delegate type of one method of _IWcViewerEvents. The
        /// provider implements all seven by routing each one to its own add and remove methods.
        /// </summary>
        event _IWcViewerEvents_OnConnectionStatusChangedEventHandler OnConnectionStatusChanged;
        event _IWcViewerEvents_OnFinishedReceivingEventHandler OnFinishedReceiving;
        event _IWcViewerEvents_OnReceivedImageEventHandler OnReceivedImage;
        event _IWcViewerEvents_OnResizeEventHandler OnResize;
        event _IWcViewerEvents_OnRButtonDownEventHandler OnRButtonDown;
        event _IWcViewerEvents_OnSuperModeChangedEventHandler OnSuperModeChanged;
        event _IWcViewerEvents_OnHideSuperEventHandler OnHideSuper;
    }

    /// <summary>
    /// Each helper serves exactly one handler. The provider sets one of the seven delegate fields
    /// and leaves the rest null, then advises the helper as a sink. The component may call any of
    /// the seven methods on it, but only the one whose field is set forwards anything.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IWcViewerEvents_SinkHelper : _IWcViewerEvents
    {
        /// <summary>
        /// These fields are public so the provider can set the delegate after construction and pass
        /// the cookie field to Advise as an out argument.
        /// </summary>
        public _IWcViewerEvents_OnConnectionStatusChangedEventHandler m_OnConnectionStatusChangedDelegate;
        public _IWcViewerEvents_OnFinishedReceivingEventHandler m_OnFinishedReceivingDelegate;
        public _IWcViewerEvents_OnReceivedImageEventHandler m_OnReceivedImageDelegate;
        public _IWcViewerEvents_OnResizeEventHandler m_OnResizeDelegate;
        public _IWcViewerEvents_OnRButtonDownEventHandler m_OnRButtonDownDelegate;
        public _IWcViewerEvents_OnSuperModeChangedEventHandler m_OnSuperModeChangedDelegate;
        public _IWcViewerEvents_OnHideSuperEventHandler m_OnHideSuperDelegate;
        /// <summary>
        /// Advise fills this through its out parameter, and the provider hands it back to Unadvise.
        /// It stays zero until Advise returns.
        /// </summary>
        public int m_dwCookie;
        public void OnConnectionStatusChanged(int iStatusCode)
        {
            // The helper is advised before its delegate is set, and six of its seven fields stay
            // null. A call that finds no delegate is therefore dropped instead of throwing.
            if (this.m_OnConnectionStatusChangedDelegate != null)
            {
                this.m_OnConnectionStatusChangedDelegate(iStatusCode);
            }
        }

        public void OnFinishedReceiving(int iErrCode)
        {
            if (this.m_OnFinishedReceivingDelegate != null)
            {
                this.m_OnFinishedReceivingDelegate(iErrCode);
            }
        }

        public void OnReceivedImage(int iImageLen, int tTimeStamp)
        {
            if (this.m_OnReceivedImageDelegate != null)
            {
                // Both values are passed on unchanged. There is no check on the length or the time
                // stamp.
                this.m_OnReceivedImageDelegate(iImageLen, tTimeStamp);
            }
        }

        public void OnResize(int iNewWidth, int iNewHeight)
        {
            if (this.m_OnResizeDelegate != null)
            {
                this.m_OnResizeDelegate(iNewWidth, iNewHeight);
            }
        }

        public void OnRButtonDown()
        {
            if (this.m_OnRButtonDownDelegate != null)
            {
                this.m_OnRButtonDownDelegate();
            }
        }

        public void OnSuperModeChanged(int bSuper)
        {
            if (this.m_OnSuperModeChangedDelegate != null)
            {
                this.m_OnSuperModeChangedDelegate(bSuper);
            }
        }

        public void OnHideSuper(int bHideSuper)
        {
            if (this.m_OnHideSuperDelegate != null)
            {
                this.m_OnHideSuperDelegate(bHideSuper);
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly, such as the provider, creates helpers. The zero
        /// and the nulls set here are the same as the field defaults.
        /// </summary>
        internal _IWcViewerEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnConnectionStatusChangedDelegate = null;
            this.m_OnFinishedReceivingDelegate = null;
            this.m_OnReceivedImageDelegate = null;
            this.m_OnResizeDelegate = null;
            this.m_OnRButtonDownDelegate = null;
            this.m_OnSuperModeChangedDelegate = null;
            this.m_OnHideSuperDelegate = null;
        }
    }

    /// <summary>
    /// Built with the wrapped COM object. It holds a connection point, found on first use, and a
    /// list of helpers shared by all seven events. The point and the list are both null before the
    /// first add, after the last remove and after teardown, and both are set by Init.
    /// </summary>
    internal sealed class _IWcViewerEvents_EventProvider : _IWcViewerEvents_Event, IDisposable
    {
        /// <summary>
        /// Set once in the constructor and kept for the provider's whole life, so Init can look up
        /// the point again after it has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per added handler, for any event, in the order added. Its Count decides when
        /// the point is released.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point by the GUID of _IWcViewerEvents and starts an empty helper
        /// list. It runs only under the lock when the point is null. If FindConnectionPoint fails,
        /// it throws out of the add before either field is assigned.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint point;
            Guid guid = typeof(_IWcViewerEvents).GUID;
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_OnConnectionStatusChanged(_IWcViewerEvents_OnConnectionStatusChangedEventHandler handler)
        {
            // Adds, removes and teardown all read and replace the shared point and list, so they
            // lock the same object.
            lock (this)
            {
                // The point is null before the first add and again after the last handler is
                // removed. Init then runs again, so the provider can be reused.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A new helper is created on every call, even for a handler already added. Adding
                // the same handler twice advises two sinks, and the handler then runs twice for
                // each notice.
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                // Advise comes before the list add, so if it throws, the helper is never listed
                // and nothing needs undoing. The returned cookie stays on the helper for Unadvise.
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnConnectionStatusChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes at most one helper for this event and unadvises it. The point is released only
        /// if that helper was the last one in the list.
        /// </summary>
        public void remove_OnConnectionStatusChanged(_IWcViewerEvents_OnConnectionStatusChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // Count covers the helpers of every event and is taken before any removal, so
                    // count <= 1 below means the helper found was the last of any kind. For
                    // example, with one OnResize helper and one helper for this event, count is 2
                    // and the point stays held.
                    int count = this.m_aEventSinkHelpers.Count;
                    // Looks for the first helper whose field for this event equals the handler.
                    // Helpers for other events have this field null and are skipped. A handler
                    // that was never added matches nothing, and the call changes nothing.
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        // Delegate equality compares type, target and method, so a new delegate
                        // built from the same method and object still matches the one that was
                        // added.
                        if ((helper.m_OnConnectionStatusChangedDelegate != null) && helper.m_OnConnectionStatusChangedDelegate.Equals(handler))
                        {
                            // The helper leaves the list before Unadvise, and the break that
                            // follows ends the loop, so the index shift caused by RemoveAt never
                            // affects the scan.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Releasing the point and nulling both fields puts the provider back
                            // in its initial state, and the next add calls Init again.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // One helper per call, so a handler added twice needs two removes
                            // before it stops running.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as add_OnConnectionStatusChanged. Only the delegate field set on the new
        /// helper differs.
        /// </summary>
        public void add_OnFinishedReceiving(_IWcViewerEvents_OnFinishedReceivingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnFinishedReceivingDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Same search and release rule as remove_OnConnectionStatusChanged, matched on the
        /// OnFinishedReceiving field.
        /// </summary>
        public void remove_OnFinishedReceiving(_IWcViewerEvents_OnFinishedReceivingEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnFinishedReceivingDelegate != null) && helper.m_OnFinishedReceivingDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Each OnReceivedImage handler gets its own advised helper, so the component calls every
        /// one of them for each notice.
        /// </summary>
        public void add_OnReceivedImage(_IWcViewerEvents_OnReceivedImageEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnReceivedImageDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Only the first helper whose OnReceivedImage delegate equals the handler is removed.
        /// </summary>
        public void remove_OnReceivedImage(_IWcViewerEvents_OnReceivedImageEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnReceivedImageDelegate != null) && helper.m_OnReceivedImageDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Init runs here as well when this is the first add of any event, or the first after the
        /// list was emptied.
        /// </summary>
        public void add_OnResize(_IWcViewerEvents_OnResizeEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnResizeDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Matches on the OnResize field, so a handler of the same method added to another event is
        /// never removed here.
        /// </summary>
        public void remove_OnResize(_IWcViewerEvents_OnResizeEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnResizeDelegate != null) && helper.m_OnResizeDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The handler takes no arguments, and the helper forwards the call as it is.
        /// </summary>
        public void add_OnRButtonDown(_IWcViewerEvents_OnRButtonDownEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnRButtonDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// When this removal empties the list, the shared point is released for all events, not
        /// only for this one.
        /// </summary>
        public void remove_OnRButtonDown(_IWcViewerEvents_OnRButtonDownEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnRButtonDownDelegate != null) && helper.m_OnRButtonDownDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same lock, Init check and Advise order as the other add methods.
        /// </summary>
        public void add_OnSuperModeChanged(_IWcViewerEvents_OnSuperModeChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnSuperModeChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Count is taken across all events, exactly as in the other remove methods.
        /// </summary>
        public void remove_OnSuperModeChanged(_IWcViewerEvents_OnSuperModeChangedEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnSuperModeChangedDelegate != null) && helper.m_OnSuperModeChangedDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The last add method. Like the others, it leaves the helper listed only once Advise has
        /// succeeded.
        /// </summary>
        public void add_OnHideSuper(_IWcViewerEvents_OnHideSuperEventHandler handler)
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                _IWcViewerEvents_SinkHelper helper = new _IWcViewerEvents_SinkHelper();
                this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                helper.m_OnHideSuperDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// A handler not found here leaves the point and the list untouched.
        /// </summary>
        public void remove_OnHideSuper(_IWcViewerEvents_OnHideSuperEventHandler handler)
        {
            lock (this)
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _IWcViewerEvents_SinkHelper helper = (_IWcViewerEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                        if ((helper.m_OnHideSuperDelegate != null) && helper.m_OnHideSuperDelegate.Equals(handler))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer. No point is looked up until the first add.
        /// </summary>
        public _IWcViewerEvents_EventProvider(object RCWObject)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) RCWObject;
        }

        /// <summary>
        /// The explicit event implementations route to the public add and remove methods, so
        /// subscribing through the interface uses the same lock and bookkeeping.
        /// </summary>
        event _IWcViewerEvents_OnConnectionStatusChangedEventHandler _IWcViewerEvents_Event.OnConnectionStatusChanged
        {
            add { this.add_OnConnectionStatusChanged(value); }
            remove { this.remove_OnConnectionStatusChanged(value); }
        }

        event _IWcViewerEvents_OnFinishedReceivingEventHandler _IWcViewerEvents_Event.OnFinishedReceiving
        {
            add { this.add_OnFinishedReceiving(value); }
            remove { this.remove_OnFinishedReceiving(value); }
        }

        event _IWcViewerEvents_OnReceivedImageEventHandler _IWcViewerEvents_Event.OnReceivedImage
        {
            add { this.add_OnReceivedImage(value); }
            remove { this.remove_OnReceivedImage(value); }
        }

        event _IWcViewerEvents_OnResizeEventHandler _IWcViewerEvents_Event.OnResize
        {
            add { this.add_OnResize(value); }
            remove { this.remove_OnResize(value); }
        }

        event _IWcViewerEvents_OnRButtonDownEventHandler _IWcViewerEvents_Event.OnRButtonDown
        {
            add { this.add_OnRButtonDown(value); }
            remove { this.remove_OnRButtonDown(value); }
        }

        event _IWcViewerEvents_OnSuperModeChangedEventHandler _IWcViewerEvents_Event.OnSuperModeChanged
        {
            add { this.add_OnSuperModeChanged(value); }
            remove { this.remove_OnSuperModeChanged(value); }
        }

        event _IWcViewerEvents_OnHideSuperEventHandler _IWcViewerEvents_Event.OnHideSuper
        {
            add { this.add_OnHideSuper(value); }
            remove { this.remove_OnHideSuper(value); }
        }

        /// <summary>
        /// Unadvises every helper still held and releases the connection point, under the same
        /// lock as the adds and removes. Nothing is done when no point is held.
        /// </summary>
        private void Teardown()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint != null)
                {
                    // Any exception from Unadvise or from the release is swallowed, so the fields
                    // below are still cleared.
                    try
                    {
                        foreach (_IWcViewerEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                        {
                            this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        }
                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                    }
                    catch (Exception)
                    {
                    }
                    // With both fields null, a later add calls Init again, and a later teardown
                    // does nothing.
                    this.m_ConnectionPoint = null;
                    this.m_aEventSinkHelpers = null;
                }
            }
        }

        /// <summary>
        /// A provider that was never disposed tears down when it is collected.
        /// </summary>
        ~_IWcViewerEvents_EventProvider()
        {
            // Runs during finalization and takes the same lock as the add and remove methods.
            this.Teardown();
        }

        public void Dispose()
        {
            this.Teardown();
            // Suppressing finalization stops the finalizer from repeating the teardown. A second
            // Dispose finds the point null and does nothing.
            GC.SuppressFinalize(this);
        }
    }
}
