// Stand-in for Redemption.SafeInspector: the active inspector's editor; Outlook's plain editor here,
// so there is no Word editor.
namespace Redemption
{
    public class SafeInspector
    {
        public object Item { get; set; }
        public object WordEditor => null;
    }
}
