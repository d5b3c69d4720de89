/*
 * Skinned tab-control view info that adjusts the client area computed by the base class by the
 * difference between the skin pane's opposite content margins.
 */
using DevExpress.XtraTab.ViewInfo;
using System.Drawing;
using DevExpress.Skins;
using DevExpress.Utils.Drawing;
using DevExpress.Utils.Paint;
using DevExpress.XtraTab;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Skins.Info;

class CustomSkinTabControlViewInfo : SkinTabControlViewInfo {
public CustomSkinTabControlViewInfo(IXtraTab tabControl)
    : base(tabControl) {
}
protected override Rectangle CalcClientBounds(Graphics g, Rectangle bounds) {
    Rectangle r = base.CalcClientBounds(g, bounds);
    // For example, Left 2 and Right 5 add 3 to the width, and Top 4 and Bottom 1 take 3 from the
    // height.
    r.Width += SkinPane.ContentMargins.Right - SkinPane.ContentMargins.Left;
    r.Height += SkinPane.ContentMargins.Bottom - SkinPane.ContentMargins.Top;
    return r;
}
}
