// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonUIEventHandler: a ribbon's Load.
namespace Microsoft.Office.Tools.Ribbon
{
    public delegate void RibbonUIEventHandler(object sender, RibbonUIEventArgs e);
}
