// Stand-in for the DevExpress WinForms suite (not served by any registry): KeyShortcut.
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>A key combination.</summary>
    public class KeyShortcut
    {
        public static readonly KeyShortcut Empty = new KeyShortcut(Keys.None);
        public KeyShortcut() : this(Keys.None) { }
        public KeyShortcut(Keys key) { Key = key; }
        public KeyShortcut(Keys key1, Keys key2) { Key = key1; SecondKey = key2; }
        public Keys Key { get; }
        public Keys SecondKey { get; }
        public bool IsExist => Key != Keys.None;
        public bool IsEmpty => Key == Keys.None;
        /// <summary>
        /// Keys.Control | Keys.S prints here as "S+Control", built from the enum names, where
        /// DevExpress shows "Ctrl+S".
        /// </summary>
        public override string ToString() => Key == Keys.None ? "(none)" : Key.ToString().Replace(", ", "+");
        public override bool Equals(object obj) => obj is KeyShortcut k && k.Key == Key && k.SecondKey == SecondKey;
        public override int GetHashCode() => (int)Key ^ (int)SecondKey;
    }
}
