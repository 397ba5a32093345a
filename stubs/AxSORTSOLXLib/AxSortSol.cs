// A stand-in for the ActiveX wrapper of the SortSol control (AxSORTSOLXLib.AxSortSol): a Control
// over the SortSolControl stand-in, passing on its SortPercentage event.
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SORTSOLXLib;

namespace AxSORTSOLXLib {
    public class _DSortSolEvents_SortPercentageEvent {
        public short percentage;

        public _DSortSolEvents_SortPercentageEvent(short percentage) { this.percentage = percentage; }
    }

    public delegate void _DSortSolEvents_SortPercentageEventHandler(object sender, _DSortSolEvents_SortPercentageEvent e);

    public class AxSortSol : Control, ISupportInitialize {
        readonly SortSolControl ocx = new SortSolControl();
        readonly _DSortSolEvents_Event events;
        string profile = "";

        public event _DSortSolEvents_SortPercentageEventHandler SortPercentage;

        public AxSortSol() {
            // As the runtime does for a COM class: the provider that ComEventInterface names joins
            // the handler to the control's connection point. It is kept: its finalizer unadvises.
            var names = (ComEventInterfaceAttribute)Attribute.GetCustomAttribute(typeof(_DSortSolEvents_Event), typeof(ComEventInterfaceAttribute));
            events = (_DSortSolEvents_Event)Activator.CreateInstance(names.EventProvider, ocx);
            events.SortPercentage += p => {
                if (SortPercentage != null) SortPercentage(this, new _DSortSolEvents_SortPercentageEvent(p));
            };
        }

        public AxHost.State OcxState { get; set; }

        /// <summary>The profile text; the control takes it through LoadProfile.</summary>
        public string Profile {
            get { return profile; }
            set {
                string file = Path.GetTempFileName();
                try {
                    File.WriteAllText(file, value);
                    ocx.LoadProfile(file);
                    profile = value;
                }
                finally {
                    File.Delete(file);
                }
            }
        }

        public void Sort() { ocx.Sort(); }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
