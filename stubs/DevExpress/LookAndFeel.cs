// A stand-in for the DevExpress v6.2 WinForms suite (DevExpress.LookAndFeel, .Skins, .UserSkins),
// written from the project's calls. The controls here are plain WinForms controls: a skin is kept
// by its name only and changes nothing on screen.
using System.ComponentModel;

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { UltraFlat }

    public class UserLookAndFeel
    {
        public LookAndFeelStyle Style { get; set; }
        public string SkinName { get; set; }
        public bool UseDefaultLookAndFeel { get; set; }
        public bool UseWindowsXPTheme { get; set; }

        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }

    public class DefaultLookAndFeel : Component
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();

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
        /// <summary>Skins are names only here (UserLookAndFeel.SkinName): there is nothing to register.</summary>
        public static void Register() { }
    }
}
