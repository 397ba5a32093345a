// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.LookAndFeel, .Skins, .UserSkins),
// written from the project's calls. The controls here are plain WinForms controls: a skin is the
// back and fore colours of the XtraForms, their bars and grids.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { UltraFlat }

    public class UserLookAndFeel
    {
        /// <summary>The look of every DefaultLookAndFeel: each XtraForm shows it, open now or later.</summary>
        internal static readonly UserLookAndFeel Default = new UserLookAndFeel();
        // Back and fore colours by skin name; any other name keeps the plain look (empty colours).
        static readonly Dictionary<string, Color[]> Skins = new Dictionary<string, Color[]>
        {
            { "The Asphalt World", new[] { Color.DimGray, Color.White } },
            { "iMaginary", new[] { Color.GhostWhite, Color.MidnightBlue } },
            { "Black", new[] { Color.Black, Color.White } },
            { "Blue", new[] { Color.LightSteelBlue, Color.Navy } },
            { "Office 2007 Blue", new[] { Color.LightBlue, Color.Black } },
            { "Office 2007 Silver", new[] { Color.Gainsboro, Color.Black } },
            { "Office 2007 Black", new[] { Color.DarkSlateGray, Color.White } },
            { "Lilian", new[] { Color.Thistle, Color.Indigo } },
            { "Caramel", new[] { Color.Wheat, Color.SaddleBrown } },
        };

        public LookAndFeelStyle Style { get; set; }
        public string SkinName { get; set; }
        public bool UseDefaultLookAndFeel { get; set; }
        public bool UseWindowsXPTheme { get; set; }

        public void SetSkinStyle(string skinName)
        {
            SkinName = skinName;
            if (this == Default) foreach (Form form in Application.OpenForms) if (form is XtraForm) Paint(form);
        }

        /// <summary>Gives the form, its bars and grids the colours of the default skin.</summary>
        internal static void Paint(Control control, Color[] skin = null)
        {
            if (skin == null) Skins.TryGetValue(Default.SkinName ?? "", out skin);
            skin = skin ?? new Color[2];
            var bar = control as ToolStrip;
            var grid = control as DataGridView;
            if (control is Form)
            {
                control.BackColor = skin[0];
                control.ForeColor = skin[1];
            }
            if (bar != null)
            {
                // ToolStrip's colours hide Control's, and an empty ForeColor draws no text; Mono's own
                // renderer keeps to its own colours, the system one draws BackColor.
                bar.BackColor = skin[0];
                bar.ForeColor = Or(skin[1], SystemColors.ControlText);
                bar.RenderMode = skin[0].IsEmpty ? ToolStripRenderMode.ManagerRenderMode : ToolStripRenderMode.System;
            }
            if (grid != null)
            {
                grid.BackgroundColor = grid.DefaultCellStyle.BackColor = Or(skin[0], SystemColors.Window);
                grid.DefaultCellStyle.ForeColor = Or(skin[1], SystemColors.WindowText);
            }
            foreach (Control child in control.Controls) Paint(child, skin);
        }

        /// <summary>The skin's colour, else (the plain look) the given one.</summary>
        static Color Or(Color color, Color plain) { return color.IsEmpty ? plain : color; }
    }

    public class DefaultLookAndFeel : Component
    {
        public UserLookAndFeel LookAndFeel { get { return UserLookAndFeel.Default; } }

        public DefaultLookAndFeel(IContainer container) { container.Add(this); }
    }
}

namespace DevExpress.Skins
{
    public static class SkinManager
    {
        /// <summary>Forms keep their system frame here: there is nothing to switch on.</summary>
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.UserSkins
{
    public static class OfficeSkins
    {
        /// <summary>The skins are built into UserLookAndFeel here: there is nothing to register.</summary>
        public static void Register() { }
    }
}
