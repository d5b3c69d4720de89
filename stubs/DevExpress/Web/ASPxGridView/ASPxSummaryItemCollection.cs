// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxSummaryItemCollection.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's total or group summary items.</summary>
    public class ASPxSummaryItemCollection
    {
    }
}
