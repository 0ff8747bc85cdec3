/*
 * Gives managed code access to a COM zip component: its method interfaces, its creatable class,
 * the error codes it reports, and the wiring that turns its outgoing dispatch events into .NET
 * events. A caller subscribes through _IZIPLightEvents_Event, and the runtime routes each add or
 * remove to _IZIPLightEvents_EventProvider. On the first add, the provider looks up the
 * component's connection point and then advises one _IZIPLightEvents_SinkHelper per subscribed
 * handler. When the component fires an event, COM calls the matching method on every advised
 * helper, and each helper forwards the call only to the delegate it was created with. The
 * provider's helper list and connection point are shared state, guarded by a lock on the provider
 * and reset when the last helper is removed.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace POLARZIPLIGHTLib
{
    /// <summary>
    /// Handler shape for the Error event; its parameters mirror _IZIPLightEvents.Error so the sink
    /// helper can pass its arguments straight through without conversion.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IZIPLightEvents_ErrorEventHandler([In] pzePolarZipErrorConstants ErrorCode, [In] [MarshalAs(UnmanagedType.BStr)] string ErrorDesc);

    /// <summary>
    /// Handler shape for FileInfo; sizes, ratio and CRC arrive as 32-bit ints exactly as the
    /// dispatch call delivers them, and no checks are applied on this side.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IZIPLightEvents_FileInfoEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string sFilename, [In] [MarshalAs(UnmanagedType.BStr)] string sComment, [In] int lSize, [In] int lCompressedSize, [In] int lCompressionRatio, [In] int lCrc32, [In] DateTime dtLastModified, [In] bool bEncrypted);

    /// <summary>
    /// Handler shape for FileStatus, the only event with a by-ref parameter; FilePercent and
    /// TotalPercent are passed on as given, with no range enforced here.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IZIPLightEvents_FileStatusEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string sFilename, [In] int lSize, [In] int lCompressedSize, [In] double FilePercent, [In] double TotalPercent, [In] bool bFileCompleted, [In][Out] ref bool pAbort);

    /// <summary>
    /// Parameterless handler for ProcessEnded; it carries no result, so failures have to be learned
    /// from Error.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IZIPLightEvents_ProcessEndedEventHandler();

    /// <summary>
    /// Parameterless handler for ProcessStarted.
    /// </summary>
    [ComVisible(false)]
    public delegate void _IZIPLightEvents_ProcessStartedEventHandler();

    /// <summary>
    /// COM-callable sink the provider hands to Advise; ClassInterface None makes it expose only
    /// _IZIPLightEvents, whose dispatch IDs COM uses to reach these methods. Each add accessor sets
    /// just one delegate field on a new helper, so on a given helper the other four event methods
    /// fall through and do nothing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _IZIPLightEvents_SinkHelper : _IZIPLightEvents
    {
        /// <summary>
        /// Cookie returned by Advise; the remove accessors pass it to Unadvise to break this
        /// helper's connection, and the add accessors store it before listing the helper.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Of these five fields, the accessor that creates the helper sets only the one for its own
        /// event; the rest keep the null set in the constructor.
        /// </summary>
        public _IZIPLightEvents_ErrorEventHandler m_ErrorDelegate;
        public _IZIPLightEvents_ProcessStartedEventHandler m_ProcessStartedDelegate;
        public _IZIPLightEvents_ProcessEndedEventHandler m_ProcessEndedDelegate;
        public _IZIPLightEvents_FileStatusEventHandler m_FileStatusDelegate;
        public _IZIPLightEvents_FileInfoEventHandler m_FileInfoDelegate;

        /// <summary>
        /// The component calls this on every advised helper, so for each Error raised only helpers
        /// created by the Error add accessor forward it; on the others the null check drops the
        /// call.
        /// </summary>
        public void Error(pzePolarZipErrorConstants ErrorCode, string ErrorDesc)
        {
            if (this.m_ErrorDelegate != null)
            {
                this.m_ErrorDelegate(ErrorCode, ErrorDesc);
                return;
            }
        }

        /// <summary>
        /// Forwards ProcessStarted when this helper was created for that event; otherwise it
        /// returns without effect.
        /// </summary>
        public void ProcessStarted()
        {
            if (this.m_ProcessStartedDelegate != null)
            {
                this.m_ProcessStartedDelegate();
                return;
            }
        }

        /// <summary>
        /// Forwards ProcessEnded when this helper was created for that event; otherwise it returns
        /// without effect.
        /// </summary>
        public void ProcessEnded()
        {
            if (this.m_ProcessEndedDelegate != null)
            {
                this.m_ProcessEndedDelegate();
                return;
            }
        }

        /// <summary>
        /// When this helper has no FileStatus delegate, pAbort goes back to the component exactly
        /// as it arrived.
        /// </summary>
        public void FileStatus(string sFilename, int lSize, int lCompressedSize, double FilePercent, double TotalPercent, bool bFileCompleted, ref bool pAbort)
        {
            if (this.m_FileStatusDelegate != null)
            {
                // pAbort is passed by ref so a value set by the handler is written back to the
                // component.
                this.m_FileStatusDelegate(sFilename, lSize, lCompressedSize, FilePercent, TotalPercent, bFileCompleted, ref pAbort);
                return;
            }
        }

        /// <summary>
        /// All eight values, including dtLastModified and bEncrypted, are handed to the delegate
        /// unchanged.
        /// </summary>
        public void FileInfo(string sFilename, string sComment, int lSize, int lCompressedSize, int lCompressionRatio, int lCrc32, DateTime dtLastModified, bool bEncrypted)
        {
            if (this.m_FileInfoDelegate != null)
            {
                this.m_FileInfoDelegate(sFilename, sComment, lSize, lCompressedSize, lCompressionRatio, lCrc32, dtLastModified, bEncrypted);
                return;
            }
        }

        /// <summary>
        /// Internal, so only this assembly, in practice the provider's add accessors, creates
        /// helpers; the cookie stays 0 until Advise returns a real one.
        /// </summary>
        internal _IZIPLightEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ErrorDelegate = null;
            this.m_ProcessStartedDelegate = null;
            this.m_ProcessEndedDelegate = null;
            this.m_FileStatusDelegate = null;
            this.m_FileInfoDelegate = null;
        }
    }

    /// <summary>
    /// Event provider named by the ComEventInterface attribute on _IZIPLightEvents_Event; the
    /// runtime constructs it with the component object and routes every event add and remove on
    /// that object through the accessors below.
    /// </summary>
    internal sealed class _IZIPLightEvents_EventProvider : _IZIPLightEvents_Event, IDisposable
    {
        /// <summary>
        /// The component object, cast in the constructor; Init uses it to find the connection
        /// point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One helper per subscribed handler across all five events; null before the first add and
        /// again after the last helper is removed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not yet initialized or fully torn down; every add accessor checks it and
        /// calls Init before advising.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and starts an empty helper list together, so whenever
        /// m_ConnectionPoint is non-null the list exists too. If FindConnectionPoint throws, the
        /// field stays null and the next add tries again.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint;
            // The byte array builds the interface identifier that FindConnectionPoint receives by
            // reference, as the COM signature requires.
            Guid eventsInterfaceId = new Guid(new byte[] { 0xe7, 0x3a, 0xa5, 0x64, 0x99, 0xd5, 0xfc, 0x45, 0xa8, 0x7e, 0x0c, 0x40, 0x3e, 0x61, 0xf3, 0xb3 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsInterfaceId, out connectionPoint);
            this.m_ConnectionPoint = connectionPoint;
            // A fresh list replaces the one nulled by the last remove, so a re-initialized
            // provider starts with no helpers.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each add builds its own helper and makes its own Advise call, so subscribing the same
        /// delegate twice gives two connections and two calls per event.
        /// </summary>
        public event _IZIPLightEvents_ErrorEventHandler Error
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    // Locks on the provider itself; lockTaken lets the finally block exit only if
                    // the lock was actually acquired.
                    Monitor.Enter(this, ref lockTaken);
                    // Lazy setup: the connection point is found on the first subscription of any
                    // event, not at construction.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IZIPLightEvents_SinkHelper helper = new _IZIPLightEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise gives the helper to the component and returns the cookie that remove
                    // needs for Unadvise.
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ErrorDelegate = value;
                    // The helper is listed only after Advise succeeds; if Advise throws, it never
                    // enters the list and remove will never look for it.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            // Removes only the first helper whose Error delegate equals value. Delegate equality
            // compares target and method, so a newly created delegate for the same method on the
            // same object also matches. If nothing matches, the list and connection stay as they
            // were.
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    // A null list means nothing is subscribed, so a remove before any add, or
                    // after the last remove, does nothing.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // The count is taken before RemoveAt; the loop breaks right after a
                        // removal, so the shortened list is never indexed with the old count.
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            while (true)
                            {
                                _IZIPLightEvents_SinkHelper helper = (_IZIPLightEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                                // The null check skips helpers that serve other events, since they
                                // share this list.
                                if ((helper.m_ErrorDelegate != null) && (helper.m_ErrorDelegate.Equals(value)))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // count is the size before removal. With two helpers listed,
                                    // count is 2 and one remains, so the connection is kept; with
                                    // one, the list is now empty.
                                    if (count > 1)
                                    {
                                        break;
                                    }
                                    // The last helper is gone, so the connection point is released
                                    // and both fields are cleared; the next add runs Init and
                                    // finds the connection point again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                                // Advances the scan; reaching count without a match ends it with
                                // no change.
                                if (++index >= count)
                                {
                                    break;
                                }
                            }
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
        }

        /// <summary>
        /// Same advise-per-handler scheme as Error; the new helper gets only
        /// m_ProcessStartedDelegate.
        /// </summary>
        public event _IZIPLightEvents_ProcessStartedEventHandler ProcessStarted
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    // The first subscription to any event triggers Init, so this may be the call
                    // that creates the shared list.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IZIPLightEvents_SinkHelper helper = new _IZIPLightEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ProcessStartedDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            // Removes the first helper whose ProcessStarted delegate equals value, using the same
            // single-match and last-helper teardown rules as the Error remove accessor.
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            while (true)
                            {
                                _IZIPLightEvents_SinkHelper helper = (_IZIPLightEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                                if ((helper.m_ProcessStartedDelegate != null) && (helper.m_ProcessStartedDelegate.Equals(value)))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // If this was the last helper of any kind, the connection
                                    // point is released below; otherwise helpers for other events
                                    // keep it alive.
                                    if (count > 1)
                                    {
                                        break;
                                    }
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                                if (++index >= count)
                                {
                                    break;
                                }
                            }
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
        }

        /// <summary>
        /// Same advise-per-handler scheme; the new helper gets only m_ProcessEndedDelegate.
        /// </summary>
        public event _IZIPLightEvents_ProcessEndedEventHandler ProcessEnded
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IZIPLightEvents_SinkHelper helper = new _IZIPLightEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_ProcessEndedDelegate = value;
                    // The helper shares the list with helpers for the other four events.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            // Removes the first matching ProcessEnded helper; repeated subscriptions of the same
            // delegate need one remove each.
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            while (true)
                            {
                                _IZIPLightEvents_SinkHelper helper = (_IZIPLightEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                                if ((helper.m_ProcessEndedDelegate != null) && (helper.m_ProcessEndedDelegate.Equals(value)))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if (count > 1)
                                    {
                                        break;
                                    }
                                    // Teardown happens only when the removed helper was the sole
                                    // entry, counting helpers for every event.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                                if (++index >= count)
                                {
                                    break;
                                }
                            }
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
        }

        /// <summary>
        /// Same advise-per-handler scheme; the new helper gets only m_FileStatusDelegate, and
        /// through it the by-ref pAbort.
        /// </summary>
        public event _IZIPLightEvents_FileStatusEventHandler FileStatus
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IZIPLightEvents_SinkHelper helper = new _IZIPLightEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_FileStatusDelegate = value;
                    // Listed only after Advise returns, under the same lock that remove takes.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            // Removes the first helper whose FileStatus delegate equals value; once it is
            // unadvised, the component no longer reaches it for FileStatus.
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            while (true)
                            {
                                _IZIPLightEvents_SinkHelper helper = (_IZIPLightEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                                if ((helper.m_FileStatusDelegate != null) && (helper.m_FileStatusDelegate.Equals(value)))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if (count > 1)
                                    {
                                        break;
                                    }
                                    // Clearing the connection point here is what makes a later add
                                    // run Init again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                                if (++index >= count)
                                {
                                    break;
                                }
                            }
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
        }

        /// <summary>
        /// Same advise-per-handler scheme; the new helper gets only m_FileInfoDelegate.
        /// </summary>
        public event _IZIPLightEvents_FileInfoEventHandler FileInfo
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    _IZIPLightEvents_SinkHelper helper = new _IZIPLightEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_FileInfoDelegate = value;
                    // The list order follows add order, so remove always finds the earliest equal
                    // subscription first.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(this);
                    }
                }
            }
            // Removes the first helper whose FileInfo delegate equals value, with the same
            // teardown on the last helper.
            remove
            {
                bool lockTaken = false;
                try
                {
                    Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        int index = 0;
                        if (0 < count)
                        {
                            while (true)
                            {
                                _IZIPLightEvents_SinkHelper helper = (_IZIPLightEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                                if ((helper.m_FileInfoDelegate != null) && (helper.m_FileInfoDelegate.Equals(value)))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if (count > 1)
                                    {
                                        break;
                                    }
                                    // Releases the runtime's reference to the connection point;
                                    // m_ConnectionPointContainer is kept, so Init can find it
                                    // again.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                    break;
                                }
                                if (++index >= count)
                                {
                                    break;
                                }
                            }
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
        }

        /// <summary>
        /// The runtime passes the component object here; the cast throws if it does not implement
        /// IConnectionPointContainer. The connection point is not looked up until the first add.
        /// </summary>
        public _IZIPLightEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// Only suppresses finalization; connections are undone only by the remove accessors.
        /// </summary>
        public void Dispose()
        {
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Dual interface that declares the same four methods, with the same dispatch IDs, as
    /// IZIPLight. A ComImport interface has to list its base methods again for the vtable layout to
    /// match the component.
    /// </summary>
    [ComImport, Guid("376F3B90-6939-47DE-82C0-A92F36290A60"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IZIPLight2 : IZIPLight
    {
        /// <summary>
        /// The int each method returns comes from the component unchanged; this code gives it no
        /// meaning.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7d0)]
        int Add();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7d5)]
        int Extract();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7ec)]
        int List();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7ee)]
        int Delete();
    }

    /// <summary>
    /// Flagged dual and dispatchable, so the component can be called either through the vtable or
    /// through IDispatch with these dispatch IDs.
    /// </summary>
    [ComImport, Guid("00B2A602-482B-4E39-AF3E-731A11763FF2"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IZIPLight
    {
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7d0)]
        int Add();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7d5)]
        int Extract();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7ec)]
        int List();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7ee)]
        int Delete();
    }

    /// <summary>
    /// Pure dispatch interface: the component calls sinks through IDispatch by dispatch ID, so
    /// these IDs must match the component's and the sink's method names carry no weight.
    /// </summary>
    [ComImport, Guid("64A53AE7-D599-45FC-A87E-0C403E61F3B3"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _IZIPLightEvents
    {
        /// <summary>
        /// Unlike the other four members, Error is not marked PreserveSig.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(3)]
        void Error([In] pzePolarZipErrorConstants ErrorCode, [MarshalAs(UnmanagedType.BStr), In] string ErrorDesc);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
        void ProcessStarted();
        [DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void ProcessEnded();
        /// <summary>
        /// pAbort is In and Out, so the dispatch call carries it by reference and the sink's value
        /// goes back to the component.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x16)]
        void FileStatus([In, MarshalAs(UnmanagedType.BStr)] string sFilename, [In] int lSize, [In] int lCompressedSize, [In] double FilePercent, [In] double TotalPercent, [In] bool bFileCompleted, [In, Out] ref bool pAbort);
        [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        void FileInfo([In, MarshalAs(UnmanagedType.BStr)] string sFilename, [MarshalAs(UnmanagedType.BStr), In] string sComment, [In] int lSize, [In] int lCompressedSize, [In] int lCompressionRatio, [In] int lCrc32, [In] DateTime dtLastModified, [In] bool bEncrypted);
    }

    /// <summary>
    /// The creatable class. ComSourceInterfaces names _IZIPLightEvents as its source interface in a
    /// list ended by a double null, and ClassInterface None means it exposes only the interfaces it
    /// implements.
    /// </summary>
    [ComImport, ComSourceInterfaces("POLARZIPLIGHTLib._IZIPLightEvents\0\0"), Guid("1AB22F59-FB66-4A06-BCA9-EA5A6D5785E0"), ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FCanCreate)]
    public class ZIPLightClass : IZIPLight2, ZIPLight, _IZIPLightEvents_Event
    {
        /// <summary>
        /// Extern with InternalCall: the runtime supplies the body and forwards the call to the COM
        /// object under the same dispatch ID as the interfaces.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x7d0)]
        public virtual extern int Add();
        [DispId(0x7ee), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Delete();
        [DispId(0x7d5), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int Extract();
        [DispId(0x7ec), MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern int List();
        /// <summary>
        /// The event accessors are also supplied by the runtime, which sends them through the
        /// provider named on _IZIPLightEvents_Event.
        /// </summary>
        public virtual extern event _IZIPLightEvents_ErrorEventHandler Error;
        public virtual extern event _IZIPLightEvents_ProcessStartedEventHandler ProcessStarted;
        public virtual extern event _IZIPLightEvents_ProcessEndedEventHandler ProcessEnded;
        public virtual extern event _IZIPLightEvents_FileStatusEventHandler FileStatus;
        public virtual extern event _IZIPLightEvents_FileInfoEventHandler FileInfo;
    }

    /// <summary>
    /// The coclass interface. There is no COM here, so New ZIPLight makes the managed stand-in
    /// (stubs/ZIPLight/ZIPLight.cs) instead of ZIPLightClass.
    /// </summary>
    [ComImport, Guid("376F3B90-6939-47DE-82C0-A92F36290A60"), CoClass(typeof(ZIPLightStandIn))]
    public interface ZIPLight : IZIPLight2, _IZIPLightEvents_Event
    {
    }

    /// <summary>
    /// Pairs the source interface with _IZIPLightEvents_EventProvider, so the runtime knows which
    /// provider type to build for these events; ComVisible false keeps it out of COM's view.
    /// </summary>
    [ComVisible(false), ComEventInterface(typeof(_IZIPLightEvents), typeof(_IZIPLightEvents_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IZIPLightEvents_Event
    {
        event _IZIPLightEvents_ErrorEventHandler Error;
        event _IZIPLightEvents_ProcessStartedEventHandler ProcessStarted;
        event _IZIPLightEvents_ProcessEndedEventHandler ProcessEnded;
        event _IZIPLightEvents_FileStatusEventHandler FileStatus;
        event _IZIPLightEvents_FileInfoEventHandler FileInfo;
    }

    /// <summary>
    /// pzeErrorNone has no initializer, so it is 0; every other member has an explicit value from
    /// 0xca to 0xfb, and the Guid gives the enum its own type-library identity.
    /// </summary>
    [Guid("0A0F308E-3029-4D79-90BD-B1AD36ECC644")]
    public enum pzePolarZipErrorConstants
    {
        pzeErrorNone,
        pzeUnexpectedEnd = 0xca,
        pzeErrorGeneric = 0xcb,
        pzeErrorNoMem = 0xcc,
        pzeErrorSevere = 0xcd,
        pzeErrorTooLarge = 0xce,
        pzeErrorInvalidComment = 0xcf,
        pzeErrorTestFailed = 0xd0,
        pzeErrorTempFile = 0xd2,
        pzeErrorReadSeek = 0xd3,
        pzeErrorNothingToDo = 0xd4,
        pzeErrorMissingZip = 0xd5,
        pzeErrorWriting = 0xd6,
        pzeErrorCreate = 0xd7,
        pzeErrorBadParam = 0xd8,
        pzeErrorOpen = 0xd9,
        pzeErrorNoZip = 0xda,
        pzeErrorSourceDir = 0xdb,
        pzeErrorTempPath = 0xdc,
        pzeErrorZipPath = 0xdd,
        pzeErrorUnknown = 0xde,
        /// <summary>
        /// 0xd1, 0xdf, 0xe6 and 0xec have no names. A code like that can still reach a handler as an
        /// unnamed enum value, so switch statements need a default branch.
        /// </summary>
        pzeErrorUnzipGeneric = 0xe0,
        pzeErrorUnzipSevere = 0xe1,
        pzeErrorUnzipMem = 0xe2,
        pzeErrorUnzipAllocate = 0xe3,
        pzeErrorUnzipMemDecom = 0xe4,
        pzeErrorMemMem = 0xe5,
        pzeErrorZipNotFound = 0xe7,
        pzeErrorInvalidOptions = 0xe8,
        pzeErrorNoMatch = 0xe9,
        pzeErrorDiskFull = 0xea,
        pzeErrorEndOfArchive = 0xeb,
        pzeErrorUnsupported = 0xed,
        pzeErrorBadPassword = 0xee,
        pzeErrorUnzipNoZip = 0xef,
        pzeErrorNoExtractDir = 0xf0,
        pzeErrorReadSpan = 0xf1,
        pzeErrorReadSpanMem = 0xf2,
        pzeErrorReadSpanUnknown = 0xf3,
        pzeErrorNoSpanDll = 0xf4,
        pzeErrorRemoveSfxStub = 0xf5,
        pzeErrorCreateSfx = 0xf6,
        pzeErrorBrowseForFile = 0xf7,
        pzeErrorSpanNoFiles = 0xf8,
        pzeErrorSpanTooManyFiles = 0xf9,
        pzeErrorSpanCreatingOutput = 0xfa,
        pzeErrorSpanReading = 0xfb
    }
}
