// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.XtraBars), written from the
// project's calls. BarManager lays its bars out as WinForms tool strips in its dock controls: the
// main menu as a MenuStrip, the status bar as a StatusStrip, the other bars as ToolStrips, each
// from its LinksPersistInfo. Item properties set later (from any thread) show on every link.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { Top, Bottom }
    public enum BarCanDockStyle { Bottom }
    public enum BarItemVisibility { Always, Never }
    public enum BarItemPaintStyle { Standard, CaptionGlyph, CaptionInMenu }
    public enum BarLinkUserDefines { None, PaintStyle }
    public enum BarButtonStyle { Default, DropDown }
    public enum BarStaticItemSize { Content, Spring }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class ItemClickEventArgs : EventArgs
    {
        public BarItem Item { get; }
        public ItemClickEventArgs(BarItem item) { Item = item; }
    }

    /// <summary>One link of a bar or a sub-menu: its item, whether a separator goes before it, its own paint style.</summary>
    public class LinkPersistInfo
    {
        internal BarItem Item;
        internal bool BeginGroup;
        internal BarItemPaintStyle? PaintStyle;

        public LinkPersistInfo(BarItem item) : this(item, false) { }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefines, bool mostRecentlyUsed, BarItem item, bool beginGroup)
            : this(item, beginGroup) { }
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, BarItemPaintStyle paintStyle)
            : this(userDefines, item, "", false, true, true, 0, null, paintStyle) { }
        public LinkPersistInfo(BarLinkUserDefines userDefines, BarItem item, string caption, bool beginGroup, bool visible,
            bool mostRecentlyUsed, int width, object glyph, BarItemPaintStyle paintStyle) : this(item, beginGroup)
        {
            if (userDefines == BarLinkUserDefines.PaintStyle) PaintStyle = paintStyle;
        }
    }

    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; }
        public bool RotateWhenVertical { get; set; }
        public bool UseWholeRow { get; set; }
        public bool MultiLine { get; set; }
        public bool DrawDragBorder { get; set; }
    }

    public class Bar
    {
        public string BarName { get; set; }
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; }
        public bool Visible { get; set; } = true;
        public BarOptions OptionsBar { get; } = new BarOptions();
        public List<LinkPersistInfo> LinksPersistInfo { get; } = new List<LinkPersistInfo>();
    }

    /// <summary>The strip of the form's edge (top, bottom, left, right, in the order of DockControls) that holds the bars.</summary>
    public class BarDockControl : Panel
    {
        public BarDockControl() { Size = Size.Empty; }
    }

    public class BarManager : Component, ISupportInitialize
    {
        public List<Bar> Bars { get; } = new List<Bar>();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public List<BarItem> Items { get; } = new List<BarItem>();
        public List<RepositoryItem> RepositoryItems { get; } = new List<RepositoryItem>();
        public Control Form { get; set; }
        /// <summary>An ImageCollection or an ImageList; items show image ImageIndex of it.</summary>
        public object Images { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }

        public BarManager(IContainer container) { container.Add(this); }

        public void BeginInit() { }

        /// <summary>Lays the bars out on the form, row by row, once the designer has set everything.</summary>
        public void EndInit()
        {
            if (Form == null || DockControls.Count == 0) return;
            var edges = new[] { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right };
            for (int i = 0; i < DockControls.Count && i < edges.Length; i++) DockControls[i].Dock = edges[i];
            // The strip added last is docked first, so the bars go in from the last row up.
            foreach (var bar in Bars.Where(b => b.Visible).OrderByDescending(b => b.DockRow))
            {
                ToolStrip strip;
                if (bar == MainMenu) strip = new MenuStrip();
                else if (bar == StatusBar) strip = new StatusStrip { SizingGrip = false };
                else strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
                strip.Dock = DockStyle.Top;
                strip.Text = bar.Text;
                AddLinks(strip.Items, bar.LinksPersistInfo, bar == MainMenu ? Place.Menu : bar == StatusBar ? Place.StatusBar : Place.Toolbar);
                var edge = DockControls[bar.DockStyle == BarDockStyle.Bottom && DockControls.Count > 1 ? 1 : 0];
                edge.Controls.Add(strip);
                var form = Form as Form;
                if (form != null && strip is MenuStrip) form.MainMenuStrip = (MenuStrip)strip;
            }
            foreach (var edge in DockControls)
                edge.Height = edge.Controls.Cast<Control>().Sum(c => c.PreferredSize.Height);
        }

        internal void AddLinks(ToolStripItemCollection target, List<LinkPersistInfo> links, Place place)
        {
            foreach (var info in links)
            {
                if (info.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                target.Add(info.Item.CreateLink(this, place, info.PaintStyle ?? info.Item.PaintStyle));
            }
        }

        /// <summary>Runs a change of the bars on the form's thread.</summary>
        internal void Run(Action action)
        {
            if (Form != null && Form.IsHandleCreated && Form.InvokeRequired) Form.BeginInvoke(action);
            else action();
        }
    }

    internal enum Place { Menu, Toolbar, StatusBar }

    public class BarItem : Component
    {
        // Stands for an image the collection lacks (missing art), so the link keeps its place.
        static readonly Image Blank = new Bitmap(16, 16);
        BarManager manager;
        readonly List<ToolStripItem> links = new List<ToolStripItem>();
        string caption = "", hint = "";
        bool enabled = true;
        BarItemVisibility visibility;
        int imageIndex = -1;

        public int Id { get; set; }
        public string Name { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public string Caption { get { return caption; } set { caption = value; Changed(); } }
        public string Hint { get { return hint; } set { hint = value; Changed(); } }
        public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
        public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; Changed(); } }
        public int ImageIndex { get { return imageIndex; } set { imageIndex = value; Changed(); } }

        public event ItemClickEventHandler ItemClick;

        internal ToolStripItem CreateLink(BarManager manager, Place place, BarItemPaintStyle paintStyle)
        {
            this.manager = manager;
            var link = NewLink(place);
            link.Tag = paintStyle;
            if (!(this is BarSubItem)) link.Click += (s, e) => OnClick();
            links.Add(link);
            Show(link);
            return link;
        }

        internal virtual ToolStripItem NewLink(Place place)
        {
            return place == Place.Menu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton();
        }

        internal virtual void Show(ToolStripItem link)
        {
            link.Text = caption;
            link.ToolTipText = hint;
            link.Enabled = enabled;
            link.Available = visibility != BarItemVisibility.Never;
            // Mono leaves a hosted control (the progress bar) on screen when its item goes.
            var host = link as ToolStripControlHost;
            if (host != null) host.Control.Visible = link.Available;
            link.Image = ImageCollection.GetImage(manager.Images, imageIndex) ?? (imageIndex >= 0 ? Blank : null);
            if (link is ToolStripMenuItem || link is ToolStripControlHost) return;
            var style = (BarItemPaintStyle)link.Tag;
            link.DisplayStyle = link.Image == null ? ToolStripItemDisplayStyle.Text
                : style == BarItemPaintStyle.CaptionGlyph ? ToolStripItemDisplayStyle.ImageAndText
                : ToolStripItemDisplayStyle.Image;
        }

        /// <summary>Shows a property's new value on every link, on the form's thread.</summary>
        protected void Changed()
        {
            if (manager != null) manager.Run(() => links.ForEach(Show));
        }

        internal virtual void OnClick()
        {
            var handler = ItemClick;
            if (handler != null) handler(this, new ItemClickEventArgs(this));
        }

        internal BarManager Manager { get { return manager; } }
    }

    public class BarButtonItem : BarItem
    {
        public BarButtonStyle ButtonStyle { get; set; }
    }

    /// <summary>Declared by the main form and never put on a bar: an item with no links of its own.</summary>
    public class BarListItem : BarItem { }

    /// <summary>Declared by the main form and never put on a bar: an item with no links of its own.</summary>
    public class BarToolbarsListItem : BarItem { }

    /// <summary>A toolbar button with its caption under its image.</summary>
    public class BarLargeButtonItem : BarButtonItem
    {
        internal override void Show(ToolStripItem link)
        {
            base.Show(link);
            if (link is ToolStripButton)
            {
                link.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
                link.TextImageRelation = TextImageRelation.ImageAboveText;
            }
        }
    }

    /// <summary>A button that turns its check mark over when clicked, before ItemClick.</summary>
    public class BarCheckItem : BarItem
    {
        bool isChecked;
        public bool Checked { get { return isChecked; } set { isChecked = value; Changed(); } }

        internal override void Show(ToolStripItem link)
        {
            base.Show(link);
            var menuItem = link as ToolStripMenuItem;
            if (menuItem != null) menuItem.Checked = isChecked;
            var button = link as ToolStripButton;
            if (button != null) button.Checked = isChecked;
        }

        internal override void OnClick()
        {
            Checked = !Checked;
            base.OnClick();
        }
    }

    /// <summary>A menu (or a toolbar drop-down button) of its own links.</summary>
    public class BarSubItem : BarItem
    {
        public List<LinkPersistInfo> LinksPersistInfo { get; } = new List<LinkPersistInfo>();

        internal override ToolStripItem NewLink(Place place)
        {
            var link = place == Place.Menu ? (ToolStripDropDownItem)new ToolStripMenuItem() : new ToolStripDropDownButton();
            Manager.AddLinks(link.DropDownItems, LinksPersistInfo, Place.Menu);
            return link;
        }
    }

    /// <summary>A caption, in the status bar a status label.</summary>
    public class BarStaticItem : BarItem
    {
        public BarStaticItemSize AutoSize { get; set; }
        public StringAlignment TextAlignment { get; set; }
        public int Width { get; set; }

        internal override ToolStripItem NewLink(Place place)
        {
            return place == Place.StatusBar ? new ToolStripStatusLabel() : new ToolStripLabel();
        }

        internal override void Show(ToolStripItem link)
        {
            base.Show(link);
            link.TextAlign = TextAlignment == StringAlignment.Near ? ContentAlignment.MiddleLeft
                : TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter;
            var label = link as ToolStripStatusLabel;
            if (label != null) label.Spring = AutoSize == BarStaticItemSize.Spring;
        }
    }

    /// <summary>Shows EditValue in its Edit: a progress bar (0 to 100) or a text box.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        public RepositoryItem Edit { get; set; }
        public bool AutoFillWidth { get; set; }
        public object EditValue { get { return editValue; } set { editValue = value; Changed(); } }

        internal override ToolStripItem NewLink(Place place)
        {
            if (Edit is RepositoryItemProgressBar) return new ToolStripProgressBar();
            return new ToolStripTextBox();
        }

        internal override void Show(ToolStripItem link)
        {
            base.Show(link);
            var progress = link as ToolStripProgressBar;
            if (progress != null)
                progress.Value = editValue == null ? 0 : Math.Max(0, Math.Min(100, Convert.ToInt32(editValue)));
            else
                link.Text = Convert.ToString(editValue);
        }
    }
}
