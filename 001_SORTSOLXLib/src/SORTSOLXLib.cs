/*
 * Exposes a COM sort control to .NET code. SortSolClass and the _DSortSol dispatch interface send
 * calls such as LoadProfile, Sort and the Stats queries to the control by dispatch id, while
 * _DSortSolEvents and the seven delegate types bring its notifications back.
 * _DSortSolEvents_EventProvider turns each managed subscription into a COM connection. On the
 * first add it asks the control for its _DSortSolEvents connection point, then advises one new
 * _DSortSolEvents_SinkHelper per handler and keeps that helper, with its cookie, in a list. Every
 * advised sink is offered every event, and each sink forwards only the one event whose delegate it
 * holds. Removing a handler unadvises its sink by cookie, and removing the last one releases the
 * connection point, so the next add starts over through Init.
 */
namespace SORTSOLXLib {
    /// <summary>
    /// Receives the control's event calls as the _DSortSolEvents implementation. The provider makes
    /// one helper per subscribed handler and fills a single delegate field on it. So every
    /// interface method checks its own field for null and returns quietly for the six events that
    /// helper was not made for.
    /// </summary>
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DSortSolEvents_SinkHelper : SORTSOLXLib._DSortSolEvents {
        /// <summary>
        /// At most one of these seven fields is set on a given helper, by the matching add_ method
        /// right after Advise; the others stay null from the constructor.
        /// </summary>
        public _DSortSolEvents_SortPercentageEventHandler m_SortPercentageDelegate;
        public _DSortSolEvents_MergePercentageEventHandler m_MergePercentageDelegate;
        public _DSortSolEvents_BeginSortPhaseEventHandler m_BeginSortPhaseDelegate;
        public _DSortSolEvents_FinishSortPhaseEventHandler m_FinishSortPhaseDelegate;
        public _DSortSolEvents_BeginMergePhaseEventHandler m_BeginMergePhaseDelegate;
        public _DSortSolEvents_FinishMergePhaseEventHandler m_FinishMergePhaseDelegate;
        public _DSortSolEvents_FinishedSortEventHandler m_FinishedSortDelegate;
        /// <summary>
        /// The cookie returned by IConnectionPoint.Advise for this helper. The remove_ methods pass
        /// it to Unadvise, so it has to be stored on the helper before the helper goes into the
        /// provider's list.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the control through the connection point; forwards the short value unchanged
        /// to the subscribed handler, if this helper holds one.
        /// </summary>
        public void SortPercentage(short Percentage) {
            if (m_SortPercentageDelegate != null) {
                this.m_SortPercentageDelegate(Percentage);
            }
        }

        /// <summary>
        /// Same forwarding as SortPercentage, guarded by its own field; a helper made for another
        /// event ignores this call.
        /// </summary>
        public void MergePercentage(short Percentage) {
            if (m_MergePercentageDelegate != null) {
                this.m_MergePercentageDelegate(Percentage);
            }
        }

        /// <summary>
        /// Passes SType through exactly as received; this code gives the value no meaning of its
        /// own.
        /// </summary>
        public void BeginSortPhase(short SType) {
            if (m_BeginSortPhaseDelegate != null) {
                this.m_BeginSortPhaseDelegate(SType);
            }
        }

        /// <summary>
        /// This and the three parameterless notifications below forward the same way, each guarded
        /// only by its own delegate field.
        /// </summary>
        public void FinishSortPhase() {
            if (m_FinishSortPhaseDelegate != null) {
                this.m_FinishSortPhaseDelegate();
            }
        }

        public void BeginMergePhase() {
            if (m_BeginMergePhaseDelegate != null) {
                this.m_BeginMergePhaseDelegate();
            }
        }

        public void FinishMergePhase() {
            if (m_FinishMergePhaseDelegate != null) {
                this.m_FinishMergePhaseDelegate();
            }
        }

        /// <summary>
        /// On a helper made for FinishedSort, this is the only method that reaches user code.
        /// </summary>
        public void FinishedSort() {
            if (m_FinishedSortDelegate != null) {
                this.m_FinishedSortDelegate();
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly, such as the provider's add_ methods, creates
        /// helpers. A helper starts with a zero cookie and no delegates; the add_ method sets both
        /// after Advise.
        /// </summary>
        internal _DSortSolEvents_SinkHelper() {
            m_dwCookie = 0;
            m_SortPercentageDelegate = null;
            m_MergePercentageDelegate = null;
            m_BeginSortPhaseDelegate = null;
            m_FinishSortPhaseDelegate = null;
            m_BeginMergePhaseDelegate = null;
            m_FinishMergePhaseDelegate = null;
            m_FinishedSortDelegate = null;
        }
    }
    internal sealed partial class _DSortSolEvents_EventProvider : SORTSOLXLib._DSortSolEvents_Event, global::System.IDisposable {
        /// <summary>
        /// Turns managed event subscriptions into COM connections, one advised helper per handler.
        /// This field holds the control object, cast by the constructor. Init asks it for the
        /// _DSortSolEvents connection point whenever the provider goes from no subscribers to one.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per active subscription of any event kind, in subscription order. It is null
        /// before the first add and again after the last remove, and the remove_ methods treat null
        /// as nothing to remove.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null doubles as the not-connected flag: every add_ method calls Init when it sees null,
        /// and the remove_ methods set it back to null after releasing it.
        /// </summary>
        private global::System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point by the GUID of the _DSortSolEvents type, the same
        /// interface the sink helpers implement, and starts a fresh, empty helper list. Only the
        /// add_ methods call it, while holding the provider lock.
        /// </summary>
        private void Init() {
            global::System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            System.Guid tmpIID;
            tmpIID = typeof(SORTSOLXLib._DSortSolEvents).GUID;
            // FindConnectionPoint takes the IID by ref, hence the local copy of the GUID.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new global::System.Collections.ArrayList();
        }

        /// <summary>
        /// Subscribes a handler by advising a brand-new sink helper. Adding the same delegate twice
        /// therefore yields two helpers, two cookies and two calls per event. The lock on this
        /// serializes all adds and removes on this provider, including the lazy Init and the list
        /// updates.
        /// </summary>
        public void add_SortPercentage(SORTSOLXLib._DSortSolEvents_SortPercentageEventHandler handler) {
            lock (this) {
                // This is the first subscriber since construction or since the last removal, so
                // the provider connects before advising.
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the control, which may call it from here on. The
                // cookie it returns identifies this subscription for Unadvise.
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this event's field is filled, so the helper forwards SortPercentage and
                // drops the other six calls.
                tmpSinkHelper.m_SortPercentageDelegate = handler;
                // The helper is kept in the list so remove_SortPercentage can find it by delegate
                // and reach its cookie.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Unsubscribes the first helper, in list order, whose SortPercentage delegate equals the
        /// given handler. Delegate equality compares target and method, so a new delegate over the
        /// same method and object still matches. An unknown handler, or a call with no subscribers
        /// at all, changes nothing.
        /// </summary>
        public void remove_SortPercentage(SORTSOLXLib._DSortSolEvents_SortPercentageEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    // The count is taken before any removal. The loop breaks right after a
                    // removal, so the stale count is never used to index the shortened list.
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers made for other events have null here and are skipped, so
                            // each remove_ method only touches subscriptions of its own event.
                            if (((tmpSinkHelper.m_SortPercentageDelegate != null)
                                        && (tmpSinkHelper.m_SortPercentageDelegate.Equals(handler)))) {
                                // The helper is dropped from the list before Unadvise; both steps
                                // use the helper read at this index above.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                // helperCount is the size before removal, so <= 1 means the list
                                // is now empty. Example: one subscriber gives a count of 1; it is
                                // removed, the connection point is released and both fields go
                                // null, and the next add_ runs Init again.
                                if ((helperCount <= 1)) {
                                    // ReleaseComObject drops the wrapper's reference to the
                                    // connection point at once instead of leaving it to garbage
                                    // collection.
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                // Only one subscription is removed per call, so a handler added
                                // twice must be removed twice.
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Same subscribe steps as add_SortPercentage, but the handler goes into
        /// m_MergePercentageDelegate, so the new helper forwards only MergePercentage.
        /// </summary>
        public void add_MergePercentage(SORTSOLXLib._DSortSolEvents_MergePercentageEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_MergePercentageDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Same search as remove_SortPercentage, matching on m_MergePercentageDelegate.
        /// </summary>
        public void remove_MergePercentage(SORTSOLXLib._DSortSolEvents_MergePercentageEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_MergePercentageDelegate != null)
                                        && (tmpSinkHelper.m_MergePercentageDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                // The count covers helpers of all seven events, so the shared
                                // connection point is released only when no subscription of any
                                // kind is left.
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Subscribes a BeginSortPhase handler; the SType value the control sends reaches it
        /// through the helper unchanged.
        /// </summary>
        public void add_BeginSortPhase(SORTSOLXLib._DSortSolEvents_BeginSortPhaseEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_BeginSortPhaseDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Removes one BeginSortPhase subscription matched by delegate equality, with the same
        /// last-helper release as the other remove_ methods.
        /// </summary>
        public void remove_BeginSortPhase(SORTSOLXLib._DSortSolEvents_BeginSortPhaseEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_BeginSortPhaseDelegate != null)
                                        && (tmpSinkHelper.m_BeginSortPhaseDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, storing the handler in m_FinishSortPhaseDelegate.
        /// </summary>
        public void add_FinishSortPhase(SORTSOLXLib._DSortSolEvents_FinishSortPhaseEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_FinishSortPhaseDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Matches on m_FinishSortPhaseDelegate; helpers of other events are skipped.
        /// </summary>
        public void remove_FinishSortPhase(SORTSOLXLib._DSortSolEvents_FinishSortPhaseEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_FinishSortPhaseDelegate != null)
                                        && (tmpSinkHelper.m_FinishSortPhaseDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, storing the handler in m_BeginMergePhaseDelegate.
        /// </summary>
        public void add_BeginMergePhase(SORTSOLXLib._DSortSolEvents_BeginMergePhaseEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_BeginMergePhaseDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Matches on m_BeginMergePhaseDelegate and removes at most one helper.
        /// </summary>
        public void remove_BeginMergePhase(SORTSOLXLib._DSortSolEvents_BeginMergePhaseEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_BeginMergePhaseDelegate != null)
                                        && (tmpSinkHelper.m_BeginMergePhaseDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, storing the handler in m_FinishMergePhaseDelegate.
        /// </summary>
        public void add_FinishMergePhase(SORTSOLXLib._DSortSolEvents_FinishMergePhaseEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_FinishMergePhaseDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Matches on m_FinishMergePhaseDelegate; releases the connection point only if this was
        /// the last helper of any event.
        /// </summary>
        public void remove_FinishMergePhase(SORTSOLXLib._DSortSolEvents_FinishMergePhaseEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_FinishMergePhaseDelegate != null)
                                        && (tmpSinkHelper.m_FinishMergePhaseDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Same pattern, storing the handler in m_FinishedSortDelegate.
        /// </summary>
        public void add_FinishedSort(SORTSOLXLib._DSortSolEvents_FinishedSortEventHandler handler) {
            lock (this) {
                if (m_ConnectionPoint == null) {
                    this.Init();
                }
                SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = new _DSortSolEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                tmpSinkHelper.m_FinishedSortDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
        }

        /// <summary>
        /// Last of the seven remove_ methods; it differs from the others only in the delegate field
        /// it compares.
        /// </summary>
        public void remove_FinishedSort(SORTSOLXLib._DSortSolEvents_FinishedSortEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int helperCount = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < helperCount)) {
                        do {
                            SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper = ((SORTSOLXLib._DSortSolEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((tmpSinkHelper.m_FinishedSortDelegate != null)
                                        && (tmpSinkHelper.m_FinishedSortDelegate.Equals(handler)))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                                if ((helperCount <= 1)) {
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                    m_ConnectionPoint = null;
                                    m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < helperCount));
                    }
                }
            }
        }

        /// <summary>
        /// Only stores the container. No COM call happens until the first add_, so a provider that
        /// never gets a subscriber never touches the connection point. The cast throws
        /// InvalidCastException if the object does not implement IConnectionPointContainer.
        /// </summary>
        public _DSortSolEvents_EventProvider(object container) {
            m_ConnectionPointContainer = ((global::System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        public void Dispose() {
            // The finalizer's cleanup runs now, and SuppressFinalize then keeps the runtime from
            // running it a second time at collection.
            this.ReleaseSinks();
            global::System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Managed face of the COM control. ComImport makes the runtime create the object through COM
    /// by the class GUID, and the extern members have no managed bodies: method calls go to the
    /// control, and events are tied to the _DSortSolEvents source interface named in
    /// ComSourceInterfaces.
    /// </summary>
    [global::System.Runtime.InteropServices.Guid("F43F7179-5DB4-11D1-A549-0020AF498497")]
    [global::System.Runtime.InteropServices.ComSourceInterfaces("SORTSOLXLib._DSortSolEvents\0\0")]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | global::System.Runtime.InteropServices.TypeLibTypeFlags.FLicensed | global::System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.ComImport()]
    public class SortSolClass : SORTSOLXLib._DSortSol, SORTSOLXLib.SortSol, SORTSOLXLib._DSortSolEvents_Event {
        /// <summary>
        /// The DispIds here match those on _DSortSol, since calls reach the control by these ids;
        /// FileName is marshalled as a BSTR.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(21)]
        public virtual extern void LoadProfile([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Same string marshalling as LoadProfile, under its own dispatch id.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(22)]
        public virtual extern void SaveProfile([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(23)]
        public virtual extern void Sort();

        /// <summary>
        /// Results come back through the two ref int parameters, so callers pass variables; this
        /// code does not combine Lo and Hi.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(24)]
        public virtual extern void StatsBytesSorted(ref int Lo, ref int Hi);

        /// <summary>
        /// Same two-ref-parameter shape as StatsBytesSorted.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(25)]
        public virtual extern void StatsRecordsProcessed(ref int Lo, ref int Hi);

        /// <summary>
        /// Same two-ref-parameter shape as StatsBytesSorted.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(26)]
        public virtual extern void StatsRecordsFiltered(ref int Lo, ref int Hi);

        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        [global::System.Runtime.InteropServices.DispId(-552)]
        public virtual extern void AboutBox();

        /// <summary>
        /// The seven extern events come from the _DSortSolEvents_Event interface, which
        /// _DSortSolEvents_EventProvider also implements, so each subscription ends up as one
        /// advised sink helper.
        /// </summary>
        public virtual extern event SORTSOLXLib._DSortSolEvents_SortPercentageEventHandler SortPercentage;

        public virtual extern event SORTSOLXLib._DSortSolEvents_MergePercentageEventHandler MergePercentage;

        public virtual extern event SORTSOLXLib._DSortSolEvents_BeginSortPhaseEventHandler BeginSortPhase;

        public virtual extern event SORTSOLXLib._DSortSolEvents_FinishSortPhaseEventHandler FinishSortPhase;

        public virtual extern event SORTSOLXLib._DSortSolEvents_BeginMergePhaseEventHandler BeginMergePhase;

        public virtual extern event SORTSOLXLib._DSortSolEvents_FinishMergePhaseEventHandler FinishMergePhase;

        public virtual extern event SORTSOLXLib._DSortSolEvents_FinishedSortEventHandler FinishedSort;
    }

    /// <summary>
    /// Dispatch-only interface of the control. InterfaceIsIDispatch means each call goes through
    /// IDispatch with the DispId shown, so the ids, not the method order, decide which member of
    /// the control runs.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("F43F7177-5DB4-11D1-A549-0020AF498497")]
    [global::System.Runtime.InteropServices.InterfaceType(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DSortSol {
        [global::System.Runtime.InteropServices.DispId(21)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void LoadProfile([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        [global::System.Runtime.InteropServices.DispId(22)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void SaveProfile([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        [global::System.Runtime.InteropServices.DispId(23)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void Sort();

        /// <summary>
        /// As on the class, both values are returned through ref parameters.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(24)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void StatsBytesSorted(ref int Lo, ref int Hi);

        [global::System.Runtime.InteropServices.DispId(25)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void StatsRecordsProcessed(ref int Lo, ref int Hi);

        [global::System.Runtime.InteropServices.DispId(26)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void StatsRecordsFiltered(ref int Lo, ref int Hi);

        [global::System.Runtime.InteropServices.DispId(-552)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void AboutBox();
    }

    /// <summary>
    /// Outgoing interface the control calls on its subscribers, with ids 1 to 7.
    /// _DSortSolEvents_SinkHelper implements it, and Init finds the connection point by this type's
    /// GUID, so the GUID and ids must stay in step with the control.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("F43F7178-5DB4-11D1-A549-0020AF498497")]
    [global::System.Runtime.InteropServices.InterfaceType(global::System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _DSortSolEvents {
        /// <summary>
        /// Percentage is a short here and in the delegate, so the helper passes it on with no
        /// conversion.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(1)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void SortPercentage(short Percentage);

        [global::System.Runtime.InteropServices.DispId(2)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void MergePercentage(short Percentage);

        /// <summary>
        /// SType is likewise a short, passed straight to BeginSortPhase handlers.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(3)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void BeginSortPhase(short SType);

        [global::System.Runtime.InteropServices.DispId(4)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void FinishSortPhase();

        [global::System.Runtime.InteropServices.DispId(5)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void BeginMergePhase();

        [global::System.Runtime.InteropServices.DispId(6)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void FinishMergePhase();

        /// <summary>
        /// Has no arguments, like the other phase notifications with ids 4 to 6.
        /// </summary>
        [global::System.Runtime.InteropServices.DispId(7)]
        [global::System.Runtime.CompilerServices.MethodImplAttribute((System.Runtime.CompilerServices.MethodImplOptions.InternalCall | global::System.Runtime.CompilerServices.MethodImplOptions.PreserveSig))]
        void FinishedSort();
    }

    /// <summary>
    /// Handler types for managed subscribers. ComVisible(false) keeps them out of what COM sees,
    /// and each signature matches its _DSortSolEvents method, so a sink helper can forward its
    /// arguments directly.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_BeginMergePhaseEventHandler();

    /// <summary>
    /// Takes the same short SType that BeginSortPhase on _DSortSolEvents receives.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_BeginSortPhaseEventHandler(short SType);

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_FinishMergePhaseEventHandler();

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_FinishSortPhaseEventHandler();

    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_FinishedSortEventHandler();

    /// <summary>
    /// Takes the same short Percentage that MergePercentage on _DSortSolEvents receives.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_MergePercentageEventHandler(short Percentage);

    /// <summary>
    /// Takes the same short Percentage that SortPercentage on _DSortSolEvents receives; it is the
    /// type add_SortPercentage and remove_SortPercentage work with.
    /// </summary>
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public delegate void _DSortSolEvents_SortPercentageEventHandler(short Percentage);
}
