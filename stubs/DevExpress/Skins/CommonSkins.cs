// Stand-in for the DevExpress WinForms suite (not served by any registry): CommonSkins.
using System.Collections.Generic;
using DevExpress.LookAndFeel;

namespace DevExpress.Skins
{
    /// <summary>The common skin of a look and feel (one per skin name).</summary>
    public static class CommonSkins
    {
        static readonly Dictionary<string, Skin> skins = new Dictionary<string, Skin>();

        public static Skin GetSkin(UserLookAndFeel lookAndFeel)
        {
            var name = (lookAndFeel ?? UserLookAndFeel.Default).ActiveSkinName ?? "";
            if (!skins.TryGetValue(name, out var s)) skins[name] = s = new Skin(name);
            return s;
        }
    }
}
