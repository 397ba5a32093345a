// A stand-in for the SortSol sort control (a COM component that can't be had here): a managed
// object with the control's _DSortSol methods and its _DSortSolEvents connection point. The
// Sort_Solution.NET_Lib stand-in does the sorting.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using SORTSOLXLib;
using Sort_Solution.NET_Lib;

namespace AxSORTSOLXLib {
    public class SortSolControl : _DSortSol, IConnectionPointContainer, IConnectionPoint {
        string profile = "";
        SortSolution.SortStats stats = new SortSolution.SortStats();
        readonly Dictionary<int, _DSortSolEvents> sinks = new Dictionary<int, _DSortSolEvents>();
        int lastCookie;

        public void LoadProfile(string FileName) { profile = File.ReadAllText(FileName); }

        public void SaveProfile(string FileName) { File.WriteAllText(FileName, profile); }

        /// <summary>Sorts as the profile says: BeginSortPhase, SortPercentage..., FinishSortPhase,
        /// BeginMergePhase, MergePercentage..., FinishMergePhase, FinishedSort. A bad profile or
        /// file fails the call, as a COM error would.</summary>
        public void Sort() {
            var engine = new SortSolution { Profile = profile };
            bool merging = false;
            string error = null;
            engine.SortProgress += p => Raise(s => s.SortPercentage((short)p));
            engine.MergeProgress += p => {
                if (!merging) {
                    merging = true;
                    Raise(s => s.FinishSortPhase());
                    Raise(s => s.BeginMergePhase());
                }
                Raise(s => s.MergePercentage((short)p));
            };
            engine.Finished += st => {
                stats = st;
                Raise(s => s.FinishMergePhase());
                Raise(s => s.FinishedSort());
            };
            engine.ErrorOccurred += m => error = m;
            Raise(s => s.BeginSortPhase(0));
            engine.Sort();
            if (error != null) throw new COMException(error);
        }

        public void StatsBytesSorted(ref int Lo, ref int Hi) { Split(stats.BytesSorted, out Lo, out Hi); }

        public void StatsRecordsProcessed(ref int Lo, ref int Hi) { Split(stats.RecordsProcessed, out Lo, out Hi); }

        public void StatsRecordsFiltered(ref int Lo, ref int Hi) { Split(stats.RecordsFiltered, out Lo, out Hi); }

        public void AboutBox() { throw new NotSupportedException(); }

        static void Split(long value, out int lo, out int hi) {
            lo = unchecked((int)value);
            hi = (int)(value >> 32);
        }

        void Raise(Action<_DSortSolEvents> call) {
            _DSortSolEvents[] now;
            lock (sinks) now = sinks.Values.ToArray();
            foreach (var sink in now) call(sink);
        }

        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) {
            if (riid != typeof(_DSortSolEvents).GUID) throw new COMException("No such connection point", unchecked((int)0x80040200));
            ppCP = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie) {
            lock (sinks) {
                pdwCookie = ++lastCookie;
                sinks.Add(pdwCookie, (_DSortSolEvents)pUnkSink);
            }
        }

        /// <summary>
        /// An unknown cookie is silently ignored in this stub, whereas a COM connection point's
        /// Unadvise fails with CONNECT_E_NOCONNECTION.
        /// </summary>
        public void Unadvise(int dwCookie) {
            lock (sinks) sinks.Remove(dwCookie);
        }

        /// <summary>
        /// This stub throws here and in the three methods below, whereas a COM connection point
        /// container returns an enumerator, and a connection point reports its interface and its
        /// container.
        /// </summary>
        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }

        public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC) { throw new NotSupportedException(); }

        public void EnumConnections(out IEnumConnections ppEnum) { throw new NotSupportedException(); }
    }
}
