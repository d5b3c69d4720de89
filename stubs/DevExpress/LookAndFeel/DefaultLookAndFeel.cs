// Stand-in for the DevExpress WinForms suite (not served by any registry): DefaultLookAndFeel.
using System.ComponentModel;

namespace DevExpress.LookAndFeel
{
    /// <summary>Component holding the application's default look and feel (UserLookAndFeel.Default).</summary>
    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) : this() { container?.Add(this); }

        public UserLookAndFeel LookAndFeel => UserLookAndFeel.Default;
    }
}
