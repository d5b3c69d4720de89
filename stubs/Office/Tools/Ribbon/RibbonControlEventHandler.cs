// Stand-in for Microsoft.Office.Tools.Ribbon.RibbonControlEventHandler: a ribbon control's click.
namespace Microsoft.Office.Tools.Ribbon
{
    public delegate void RibbonControlEventHandler(object sender, RibbonControlEventArgs e);
}
