/*
 * Declares SortSol, the interface a SortSol object is used through: it joins the _DSortSol methods
 * with the events of _DSortSolEvents_Event, and its CoClass attribute lets C# write new SortSol()
 * to create a SortSolClass. To subscribe, the runtime or code such as Program creates the
 * _DSortSolEvents_EventProvider type that ComEventInterface names, passing the component. It then
 * adds handlers through the explicit event accessors, which hand each add and remove to the
 * provider's add_ and remove_ methods. The provider holds a connection point and a list of sink
 * helpers, each with its Advise cookie. ReleaseSinks, run from the finalizer, unadvises those
 * cookies and drops both fields.
 */
namespace SORTSOLXLib {
    /// <summary>
    /// The coclass interface: a SortSol object is used through its methods and its events.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImport()]
    [global::System.Runtime.InteropServices.Guid("F43F7177-5DB4-11D1-A549-0020AF498497")]
    [global::System.Runtime.InteropServices.CoClass(typeof(SORTSOLXLib.SortSolClass))]
    public interface SortSol : SORTSOLXLib._DSortSol, SORTSOLXLib._DSortSolEvents_Event {
    }

    /// <summary>
    /// The events of _DSortSolEvents as .NET events. The runtime joins a handler to the component
    /// through the provider that ComEventInterface names.
    /// </summary>
    [global::System.Runtime.InteropServices.ComEventInterface(typeof(SORTSOLXLib._DSortSolEvents), typeof(SORTSOLXLib._DSortSolEvents_EventProvider))]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [global::System.Runtime.InteropServices.ComVisible(false)]
    public interface _DSortSolEvents_Event {
        /// <summary>
        /// Each event's delegate type goes with the sink method of the same name in
        /// _DSortSolEvents, the interface the provider is created for.
        /// </summary>
        event SORTSOLXLib._DSortSolEvents_SortPercentageEventHandler SortPercentage;
        event SORTSOLXLib._DSortSolEvents_MergePercentageEventHandler MergePercentage;
        event SORTSOLXLib._DSortSolEvents_BeginSortPhaseEventHandler BeginSortPhase;
        event SORTSOLXLib._DSortSolEvents_FinishSortPhaseEventHandler FinishSortPhase;
        event SORTSOLXLib._DSortSolEvents_BeginMergePhaseEventHandler BeginMergePhase;
        event SORTSOLXLib._DSortSolEvents_FinishMergePhaseEventHandler FinishMergePhase;
        event SORTSOLXLib._DSortSolEvents_FinishedSortEventHandler FinishedSort;
    }

    internal sealed partial class _DSortSolEvents_EventProvider {
        /// <summary>
        /// Explicit implementation: these events are reached only through a _DSortSolEvents_Event
        /// reference, which is why Program and AxSortSol cast the created provider to it.
        /// </summary>
        event SORTSOLXLib._DSortSolEvents_SortPercentageEventHandler SORTSOLXLib._DSortSolEvents_Event.SortPercentage {
            add { this.add_SortPercentage(value); }
            remove { this.remove_SortPercentage(value); }
        }

        event SORTSOLXLib._DSortSolEvents_MergePercentageEventHandler SORTSOLXLib._DSortSolEvents_Event.MergePercentage {
            add { this.add_MergePercentage(value); }
            remove { this.remove_MergePercentage(value); }
        }

        event SORTSOLXLib._DSortSolEvents_BeginSortPhaseEventHandler SORTSOLXLib._DSortSolEvents_Event.BeginSortPhase {
            add { this.add_BeginSortPhase(value); }
            remove { this.remove_BeginSortPhase(value); }
        }

        event SORTSOLXLib._DSortSolEvents_FinishSortPhaseEventHandler SORTSOLXLib._DSortSolEvents_Event.FinishSortPhase {
            add { this.add_FinishSortPhase(value); }
            remove { this.remove_FinishSortPhase(value); }
        }

        event SORTSOLXLib._DSortSolEvents_BeginMergePhaseEventHandler SORTSOLXLib._DSortSolEvents_Event.BeginMergePhase {
            add { this.add_BeginMergePhase(value); }
            remove { this.remove_BeginMergePhase(value); }
        }

        event SORTSOLXLib._DSortSolEvents_FinishMergePhaseEventHandler SORTSOLXLib._DSortSolEvents_Event.FinishMergePhase {
            add { this.add_FinishMergePhase(value); }
            remove { this.remove_FinishMergePhase(value); }
        }

        event SORTSOLXLib._DSortSolEvents_FinishedSortEventHandler SORTSOLXLib._DSortSolEvents_Event.FinishedSort {
            add { this.add_FinishedSort(value); }
            remove { this.remove_FinishedSort(value); }
        }

        /// <summary>
        /// Runs when the provider is collected, so its sinks stay advised only while something
        /// holds the provider, as AxSortSol does with its events field.
        /// </summary>
        ~_DSortSolEvents_EventProvider() {
            this.ReleaseSinks();
        }

        /// <summary>
        /// Unadvises every sink still in the list and releases the connection point. It runs from
        /// the finalizer and from Dispose, so it never throws.
        /// </summary>
        private void ReleaseSinks() {
            // Locks on the provider instance, so a release cannot interleave with other code that
            // locks the same object.
            lock (this) {
                // Any exception is swallowed so the fields below are still cleared. If one
                // Unadvise throws, the loop stops there and the later cookies are not unadvised.
                try {
                    if (m_ConnectionPoint != null) {
                        foreach (SORTSOLXLib._DSortSolEvents_SinkHelper tmpSinkHelper in m_aEventSinkHelpers) {
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                        }
                        // Releases the runtime callable wrapper's reference to the connection
                        // point.
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    }
                }
                catch (System.Exception) {
                }
                // With both fields null, a second call skips the Unadvise loop and only clears the
                // fields again.
                m_ConnectionPoint = null;
                m_aEventSinkHelpers = null;
            }
        }
    }
}
