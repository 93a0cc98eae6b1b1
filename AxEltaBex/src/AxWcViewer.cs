/*
 * Wraps a COM control, whose class id is given to the AxHost base, so it can be placed on Windows
 * Forms. AttachInterfaces casts the hosted object to EltaBex.IWcViewer and keeps it in ocx. Every
 * property and method here forwards to ocx, and throws InvalidActiveXStateException while ocx is
 * still null. CreateSink registers an AxWcViewerEventMulticaster on the object's _IWcViewerEvents
 * connection point. The COM object calls the multicaster, which packs the arguments into an event
 * class and passes them to an internal Raise method, which then runs the handlers of the matching
 * .NET event.
 */
namespace AxEltaBex
{
    using Microsoft.Win32;
    using System;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;
    using System.Windows.Forms;
    using System.Windows.Forms.Design;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// DefaultEvent names the event the forms designer wires up when the control is double-clicked.
    /// ClsidAttribute repeats the class id passed to the base constructor. DesignTimeVisible(true)
    /// lets the control appear on a design surface.
    /// </summary>
    [DefaultEvent("OnConnectionStatusChanged"), AxHost.ClsidAttribute("{9d39223e-ae8e-11d4-8fd3-00d0b7730277}"), DesignTimeVisible(true)]
    public class AxWcViewer : AxHost
    {
        /// <summary>
        /// Typed view of the hosted COM object, set only by AttachInterfaces. While it is null,
        /// each property and method below throws instead of calling into COM.
        /// </summary>
        private EltaBex.IWcViewer ocx;
        /// <summary>
        /// Sink object handed to the connection point. It is kept in a field so that it stays alive
        /// as long as the connection does.
        /// </summary>
        private AxWcViewerEventMulticaster eventMulticaster;
        /// <summary>
        /// Registration returned by the connection point, which DetachSink later disconnects. It
        /// stays null if CreateSink's try block failed.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        /// <summary>
        /// Backing delegates for the seven events. The add and remove accessors change them, and
        /// the Raise methods invoke them when the COM object fires.
        /// </summary>
        private _IWcViewerEvents_OnConnectionStatusChangedEventHandler onConnectionStatusChanged;
        private _IWcViewerEvents_OnFinishedReceivingEventHandler onFinishedReceiving;
        private _IWcViewerEvents_OnReceivedImageEventHandler onReceivedImage;
        private _IWcViewerEvents_OnResizeEventHandler onResize;
        private EventHandler onRButtonDown;
        private _IWcViewerEvents_OnSuperModeChangedEventHandler onSuperModeChanged;
        private _IWcViewerEvents_OnHideSuperEventHandler onHideSuper;

        /// <summary>
        /// The string is the class id AxHost uses to create the underlying COM object. It must
        /// match the ClsidAttribute on the class.
        /// </summary>
        public AxWcViewer() : base("9d39223e-ae8e-11d4-8fd3-00d0b7730277")
        {
        }

        /// <summary>
        /// DispId matches the dispatch id of the COM member. DesignerSerializationVisibility.Hidden
        /// keeps the designer from writing this value into generated form code, since it only lives
        /// inside the running COM object.
        /// </summary>
        [DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int AppName
        {
            get
            {
                // Both accessors follow the pattern used throughout this class. If ocx is null,
                // they throw an exception naming the member and the kind of access, so callers get
                // a clear error and not a NullReferenceException.
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("AppName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.AppName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("AppName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.AppName = value;
            }
        }

        [DispId(2), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string UserName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.UserName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("UserName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.UserName = value;
            }
        }

        [DispId(3), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int Age
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Age", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Age;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Age", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Age = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(4)]
        public virtual string TargetName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("TargetName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.TargetName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("TargetName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.TargetName = value;
            }
        }

        [DispId(5), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string RoomName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RoomName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RoomName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RoomName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RoomName = value;
            }
        }

        /// <summary>
        /// Write-only, with no getter, and Browsable(false) hides it from the property grid. It can
        /// only be assigned from code after the control has been created.
        /// </summary>
        [Browsable(false), DispId(6), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Token
        {
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Token", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The string is forwarded unchanged to the COM object. No checking or copying
                // happens on this side.
                this.ocx.Token = value;
            }
        }

        [DispId(12), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CountryCode
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CountryCode", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CountryCode;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CountryCode", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.CountryCode = value;
            }
        }

        /// <summary>
        /// Reads the COM object's own Width member. The name CtlWidth keeps it apart from the Width
        /// property inherited from Control, which reports the size of the host window.
        /// </summary>
        [DispId(13), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int CtlWidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlWidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read-only here: the value comes straight from ocx.Width and cannot be set
                // through this wrapper.
                return this.ocx.Width;
            }
        }

        /// <summary>
        /// Same as CtlWidth, but reads the COM object's Height rather than the inherited
        /// Control.Height.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(14)]
        public virtual int CtlHeight
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CtlHeight", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Height;
            }
        }

        [DispId(15), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int Zoom
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Zoom", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Zoom;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Zoom", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Zoom = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(16)]
        public virtual int ISP
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ISP", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ISP;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ISP", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ISP = value;
            }
        }

        /// <summary>
        /// Write-only and hidden from the property grid, like Token and Cobrand. The value is
        /// passed through to ocx unchanged.
        /// </summary>
        [Browsable(false), DispId(17), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string Server
        {
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Server", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Server = value;
            }
        }

        /// <summary>
        /// Read-only value computed inside the COM object. It is returned as a float without any
        /// conversion.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(18)]
        public virtual float FrameRate
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("FrameRate", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FrameRate;
            }
        }

        /// <summary>
        /// Read-only float supplied by the COM object. No getter exists on the setter side, so it
        /// cannot be assigned.
        /// </summary>
        [DispId(19), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual float Bandwidth
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Bandwidth", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Bandwidth;
            }
        }

        /// <summary>
        /// Returned as an int exactly as the COM interface declares it. No conversion to bool
        /// happens here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(20)]
        public virtual int Peer2Peer
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Peer2Peer", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Peer2Peer;
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(21)]
        public virtual string Cobrand
        {
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("Cobrand", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Cobrand = value;
            }
        }

        /// <summary>
        /// The Synchronized accessors lock on the AxWcViewer instance, so subscriptions from
        /// several threads do not lose updates to the backing delegate.
        /// </summary>
        public event _IWcViewerEvents_OnConnectionStatusChangedEventHandler OnConnectionStatusChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onConnectionStatusChanged += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onConnectionStatusChanged -= value; }
        }

        public event _IWcViewerEvents_OnFinishedReceivingEventHandler OnFinishedReceiving
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onFinishedReceiving += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onFinishedReceiving -= value; }
        }

        public event _IWcViewerEvents_OnReceivedImageEventHandler OnReceivedImage
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onReceivedImage += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onReceivedImage -= value; }
        }

        public event _IWcViewerEvents_OnResizeEventHandler OnResize
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onResize += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onResize -= value; }
        }

        public event EventHandler OnRButtonDown
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onRButtonDown += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onRButtonDown -= value; }
        }

        public event _IWcViewerEvents_OnSuperModeChangedEventHandler OnSuperModeChanged
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onSuperModeChanged += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onSuperModeChanged -= value; }
        }

        public event _IWcViewerEvents_OnHideSuperEventHandler OnHideSuper
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add { onHideSuper += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove { onHideSuper -= value; }
        }
        
        /// <summary>
        /// Forwards to the COM method of the same name. Like IsPaused, it is declared void here, so
        /// nothing comes back to the caller.
        /// </summary>
        public virtual void IsReceiving()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("IsReceiving", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.IsReceiving();
        }

        public virtual void Receive()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Receive", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Receive();
        }

        public virtual void Abort()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Abort", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Abort();
        }

        public virtual void IsPaused()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("IsPaused", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.IsPaused();
        }

        /// <summary>
        /// The int argument is handed to the COM method unchanged. Any value the COM side accepts
        /// can be passed.
        /// </summary>
        public virtual void Pause(int bPause)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Pause", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Pause(bPause);
        }

        // CreateSink method
        protected override void CreateSink()
        {
            // AxHost calls CreateSink to hook up COM events. Any exception in the try block is
            // caught and dropped, which leaves cookie unset and means none of the .NET events will
            // fire.
            try
            {
                // The multicaster holds a reference back to this control, so its callbacks can
                // reach the internal Raise methods.
                eventMulticaster = new AxWcViewerEventMulticaster(this);
                // Passes the ocx set by AttachInterfaces, so AttachInterfaces must already have
                // run. The type argument chooses which connection point on the object receives the
                // sink.
                cookie = new ConnectionPointCookie(this.ocx, eventMulticaster, typeof(EltaBex._IWcViewerEvents));
            }
            catch (Exception)
            {
            }
        }

        // DetachSink method
        protected override void DetachSink()
        {
            // AxHost calls DetachSink to undo CreateSink. The catch also absorbs the exception
            // thrown when cookie is still null because CreateSink failed.
            try
            {
                // Ends the connection registered in CreateSink, after which the COM object no
                // longer calls the multicaster.
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        // AttachInterfaces method
        protected override void AttachInterfaces()
        {
            // AxHost calls AttachInterfaces once the COM object exists. If the cast throws, the
            // exception is dropped, ocx stays null and every member later throws
            // InvalidActiveXStateException.
            try
            {
                // GetOcx returns the underlying COM object. Casting it to the interface performs a
                // COM interface query.
                this.ocx = (EltaBex.IWcViewer)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        // RaiseOnEvent methods
        internal void RaiseOnOnConnectionStatusChanged(object sender, _IWcViewerEvents_OnConnectionStatusChangedEvent e)
        {
            // The null check skips the call when nobody has subscribed. The same pattern repeats
            // in all seven Raise methods.
            if (onConnectionStatusChanged != null)
            {
                // Handlers run on whatever thread the COM object used to fire the event, and
                // sender is the AxWcViewer passed in by the multicaster.
                onConnectionStatusChanged(sender, e);
            }
        }

        internal void RaiseOnOnFinishedReceiving(object sender, _IWcViewerEvents_OnFinishedReceivingEvent e)
        {
            if (onFinishedReceiving != null)
            {
                onFinishedReceiving(sender, e);
            }
        }

        internal void RaiseOnOnReceivedImage(object sender, _IWcViewerEvents_OnReceivedImageEvent e)
        {
            if (onReceivedImage != null)
            {
                onReceivedImage(sender, e);
            }
        }

        internal void RaiseOnOnResize(object sender, _IWcViewerEvents_OnResizeEvent e)
        {
            if (onResize != null)
            {
                onResize(sender, e);
            }
        }

        internal void RaiseOnOnRButtonDown(object sender, EventArgs e)
        {
            if (onRButtonDown != null)
            {
                onRButtonDown(sender, e);
            }
        }

        internal void RaiseOnOnSuperModeChanged(object sender, _IWcViewerEvents_OnSuperModeChangedEvent e)
        {
            if (onSuperModeChanged != null)
            {
                onSuperModeChanged(sender, e);
            }
        }

        internal void RaiseOnOnHideSuper(object sender, _IWcViewerEvents_OnHideSuperEvent e)
        {
            if (onHideSuper != null)
            {
                onHideSuper(sender, e);
            }
        }
    }

    // Event classes
    public class _IWcViewerEvents_OnConnectionStatusChangedEvent
    {
        /// <summary>
        /// Status value exactly as the COM object reported it. This wrapper gives it no meaning.
        /// </summary>
        public int iStatusCode;

        public _IWcViewerEvents_OnConnectionStatusChangedEvent(int iStatusCode)
        {
            this.iStatusCode = iStatusCode;
        }
    }

    public class _IWcViewerEvents_OnFinishedReceivingEvent
    {
        /// <summary>
        /// Code passed through from the COM OnFinishedReceiving callback without change.
        /// </summary>
        public int iErrCode;

        public _IWcViewerEvents_OnFinishedReceivingEvent(int iErrCode)
        {
            this.iErrCode = iErrCode;
        }
    }

    public class _IWcViewerEvents_OnReceivedImageEvent
    {
        /// <summary>
        /// Both fields are copied unchanged from the COM callback's two int arguments. For example,
        /// a call of OnReceivedImage(5000, 12) gives iImageLen 5000 and tTimeStamp 12.
        /// </summary>
        public int iImageLen;
        public int tTimeStamp;

        public _IWcViewerEvents_OnReceivedImageEvent(int iImageLen, int tTimeStamp)
        {
            this.iImageLen = iImageLen;
            this.tTimeStamp = tTimeStamp;
        }
    }

    public class _IWcViewerEvents_OnResizeEvent
    {
        /// <summary>
        /// The new size as the COM object reported it. Nothing here checks these values against
        /// CtlWidth or CtlHeight.
        /// </summary>
        public int iNewWidth;
        public int iNewHeight;

        public _IWcViewerEvents_OnResizeEvent(int iNewWidth, int iNewHeight)
        {
            this.iNewWidth = iNewWidth;
            this.iNewHeight = iNewHeight;
        }
    }

    public class _IWcViewerEvents_OnSuperModeChangedEvent
    {
        /// <summary>
        /// Kept as an int, just as the COM callback delivers it.
        /// </summary>
        public int bSuper;

        public _IWcViewerEvents_OnSuperModeChangedEvent(int bSuper)
        {
            this.bSuper = bSuper;
        }
    }

    public class _IWcViewerEvents_OnHideSuperEvent
    {
        /// <summary>
        /// Kept as an int from the COM callback. It is not converted to a bool.
        /// </summary>
        public int bHideSuper;

        public _IWcViewerEvents_OnHideSuperEvent(int bHideSuper)
        {
            this.bHideSuper = bHideSuper;
        }
    }

    /// <summary>
    /// ClassInterfaceType.None keeps COM from generating a class interface, so the connection point
    /// sees only the implemented _IWcViewerEvents interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxWcViewerEventMulticaster : EltaBex._IWcViewerEvents
    {
        /// <summary>
        /// The control whose Raise methods each callback forwards to. It is set once, in the
        /// constructor.
        /// </summary>
        private AxWcViewer parent;

        /// <summary>
        /// Created only by CreateSink, which passes the AxWcViewer that owns it.
        /// </summary>
        public AxWcViewerEventMulticaster(AxWcViewer parent)
        {
            this.parent = parent;
        }

        /// <summary>
        /// Called by the COM object. Each callback packs its arguments into a new event object and
        /// passes the parent control as sender, so handlers see the wrapper rather than the raw COM
        /// object.
        /// </summary>
        public virtual void OnConnectionStatusChanged(int iStatusCode)
        {
            parent.RaiseOnOnConnectionStatusChanged(parent, new _IWcViewerEvents_OnConnectionStatusChangedEvent(iStatusCode));
        }

        public virtual void OnFinishedReceiving(int iErrCode)
        {
            parent.RaiseOnOnFinishedReceiving(parent, new _IWcViewerEvents_OnFinishedReceivingEvent(iErrCode));
        }

        public virtual void OnReceivedImage(int iImageLen, int tTimeStamp)
        {
            parent.RaiseOnOnReceivedImage(parent, new _IWcViewerEvents_OnReceivedImageEvent(iImageLen, tTimeStamp));
        }

        public virtual void OnResize(int iNewWidth, int iNewHeight)
        {
            parent.RaiseOnOnResize(parent, new _IWcViewerEvents_OnResizeEvent(iNewWidth, iNewHeight));
        }

        /// <summary>
        /// The COM callback has no arguments, so a plain EventArgs is sent in place of a dedicated
        /// event class.
        /// </summary>
        public virtual void OnRButtonDown()
        {
            parent.RaiseOnOnRButtonDown(parent, new EventArgs());
        }

        public virtual void OnSuperModeChanged(int bSuper)
        {
            parent.RaiseOnOnSuperModeChanged(parent, new _IWcViewerEvents_OnSuperModeChangedEvent(bSuper));
        }

        /// <summary>
        /// Forwards the int flag unchanged through a new _IWcViewerEvents_OnHideSuperEvent to the
        /// parent's OnHideSuper subscribers.
        /// </summary>
        public virtual void OnHideSuper(int bHideSuper)
        {
            parent.RaiseOnOnHideSuper(parent, new _IWcViewerEvents_OnHideSuperEvent(bHideSuper));
        }
    }
    /// <summary>
    /// The six delegate types share one shape: the sender, followed by the event class that carries
    /// the COM callback's arguments. OnRButtonDown uses the standard EventHandler instead.
    /// </summary>
    public delegate void _IWcViewerEvents_OnConnectionStatusChangedEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnConnectionStatusChangedEvent e);

    public delegate void _IWcViewerEvents_OnFinishedReceivingEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnFinishedReceivingEvent e);

    public delegate void _IWcViewerEvents_OnHideSuperEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnHideSuperEvent e);

    public delegate void _IWcViewerEvents_OnReceivedImageEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnReceivedImageEvent e);

    public delegate void _IWcViewerEvents_OnResizeEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnResizeEvent e);

    public delegate void _IWcViewerEvents_OnSuperModeChangedEventHandler(object sender, AxEltaBex._IWcViewerEvents_OnSuperModeChangedEvent e);
}
