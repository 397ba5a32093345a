// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.XtraBars.Docking), written from the
// project's calls. A DockPanel is a WinForms panel docked to an edge of the form under a caption,
// with a splitter to size it; a tabbed panel shows the panels it holds as tabs.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    /// <summary>The edges a panel docks to, with the values of DockStyle.</summary>
    public enum DockingStyle { Bottom = 2, Right = 4, Fill = 5 }

    /// <summary>Holds the controls of one DockPanel.</summary>
    public class ControlContainer : Panel
    {
        public ControlContainer() { base.Dock = DockStyle.Fill; }
    }

    public class DockPanel : Panel
    {
        TabControl tabs;
        Label caption;
        DockPanel activeChild;

        public new DockingStyle Dock { get { return (DockingStyle)base.Dock; } set { base.Dock = (DockStyle)value; } }
        /// <summary>True when the panels it holds show as tabs.</summary>
        public bool Tabbed { get; set; }

        public DockPanel ActiveChild
        {
            get { var children = Children(); var i = ActiveChildIndex; return i >= 0 && i < children.Count ? children[i] : null; }
            set { activeChild = value; if (tabs != null) tabs.SelectedIndex = Children().IndexOf(value); }
        }

        /// <summary>The tab shown, counted from 0.</summary>
        public int ActiveChildIndex
        {
            get { return tabs != null ? tabs.SelectedIndex : Children().IndexOf(activeChild); }
            set { ActiveChild = Children().ElementAtOrDefault(value); }
        }

        List<DockPanel> Children()
        {
            if (tabs != null) return tabs.TabPages.Cast<TabPage>().Select(p => (DockPanel)p.Controls[0]).ToList();
            return Controls.OfType<DockPanel>().ToList();
        }

        /// <summary>Puts the held panels on tabs and the caption on top.</summary>
        internal void Build()
        {
            var children = Children();
            if (Tabbed && children.Count > 0 && tabs == null)
            {
                tabs = new TabControl { Dock = DockStyle.Fill, Alignment = TabAlignment.Bottom };
                foreach (var child in children)
                {
                    var page = new TabPage(child.Text);
                    child.Dock = DockingStyle.Fill;
                    page.Controls.Add(child);
                    tabs.TabPages.Add(page);
                }
                Controls.Add(tabs);
                tabs.SelectedIndex = System.Math.Max(0, children.IndexOf(activeChild));
                tabs.SelectedIndexChanged += (s, e) => caption.Text = ActiveChild.Text;
            }
            caption = new Label
            {
                Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft,
                Text = tabs != null ? ActiveChild.Text : Text,
                BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText,
            };
            Controls.Add(caption);
        }
    }

    public class DockManager : Component, ISupportInitialize
    {
        public Control Form { get; set; }
        public List<DockPanel> RootPanels { get; } = new List<DockPanel>();

        public DockManager(IContainer container) { container.Add(this); }

        public void BeginInit() { }

        /// <summary>Builds each root panel and puts a splitter on its inner edge.</summary>
        public void EndInit()
        {
            foreach (var panel in RootPanels)
            {
                panel.Build();
                var parent = panel.Parent;
                if (parent == null || panel.Dock == DockingStyle.Fill) continue;
                var splitter = new Splitter { Dock = (DockStyle)panel.Dock };
                parent.Controls.Add(splitter);
                // Laid out right after its panel, so it lies against the panel's inner edge.
                parent.Controls.SetChildIndex(splitter, parent.Controls.GetChildIndex(panel));
            }
        }
    }
}
