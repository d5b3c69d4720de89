// Stand-in for the DevExpress WinForms suite (not served by any registry): UserLookAndFeel.
using System;

namespace DevExpress.LookAndFeel
{
    /// <summary>Skin / paint-style settings. Accepted and remembered; the stand-in paints with plain WinForms.</summary>
    public class UserLookAndFeel : IDisposable
    {
        static UserLookAndFeel defaultLookAndFeel;
        public static UserLookAndFeel Default => defaultLookAndFeel ?? (defaultLookAndFeel = new UserLookAndFeel(null));

        readonly object owner;
        string skinName = "DevExpress Style";
        LookAndFeelStyle style = LookAndFeelStyle.Skin;
        bool useDefaultLookAndFeel = true, useWindowsXPTheme;

        public event EventHandler StyleChanged;

        public UserLookAndFeel(object owner) { this.owner = owner; }

        public object OwnerControl => owner;
        public string SkinName { get => skinName; set { skinName = value; OnStyleChanged(); } }
        public LookAndFeelStyle Style { get => style; set { style = value; OnStyleChanged(); } }
        public bool UseDefaultLookAndFeel { get => useDefaultLookAndFeel; set { useDefaultLookAndFeel = value; OnStyleChanged(); } }
        public bool UseWindowsXPTheme { get => useWindowsXPTheme; set { useWindowsXPTheme = value; OnStyleChanged(); } }

        /// <summary>The settings in force: these, or the application default ones.</summary>
        public UserLookAndFeel ActiveLookAndFeel => useDefaultLookAndFeel && this != Default ? Default : this;
        public string ActiveSkinName => ActiveLookAndFeel.SkinName;

        public void SetSkinStyle(string skinName)
        {
            this.skinName = skinName; style = LookAndFeelStyle.Skin; useWindowsXPTheme = false; useDefaultLookAndFeel = false;
            OnStyleChanged();
        }

        /// <summary>
        /// paletteName is ignored, so only the skin is set, unlike DevExpress, which also applies
        /// the named palette of that skin.
        /// </summary>
        public void SetSkinStyle(string skinName, string paletteName) { SetSkinStyle(skinName); }

        public void SetStyle(LookAndFeelStyle style, bool useWindowsXPTheme, bool useDefaultLookAndFeel)
        {
            this.style = style; this.useWindowsXPTheme = useWindowsXPTheme; this.useDefaultLookAndFeel = useDefaultLookAndFeel;
            OnStyleChanged();
        }

        public void Assign(UserLookAndFeel source)
        {
            if (source == null) return;
            skinName = source.skinName; style = source.style; useDefaultLookAndFeel = source.useDefaultLookAndFeel;
            useWindowsXPTheme = source.useWindowsXPTheme; OnStyleChanged();
        }

        public void Reset() { Assign(new UserLookAndFeel(null)); }

        protected virtual void OnStyleChanged() { StyleChanged?.Invoke(this, EventArgs.Empty); }

        public void Dispose() { }
    }
}
