// Stand-in for Microsoft.Office.Core.CommandBarButton: a menu entry or toolbar button whose click
// (Execute, as the user's click) raises Click while it is enabled.
namespace Microsoft.Office.Core
{
    public class CommandBarButton : CommandBarControl
    {
        public MsoButtonStyle Style { get; set; }
        public int FaceId { get; set; }
        /// <summary>The button's picture (an IPictureDisp in Office).</summary>
        public object Picture { get; set; }

        public event _CommandBarButtonEvents_ClickEventHandler Click;

        public override void Execute()
        {
            if (!Enabled || !Visible) return;
            bool cancel = false;
            object[] args = { this, cancel };
            HostEvents.Raise(Click, args);
        }
    }
}
