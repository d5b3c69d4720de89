// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridViewWrapper.
namespace DevExpress.Web.ASPxGridLookup.Internal
{
    /// <summary>The grid embedded in a grid lookup; its filter follows the text typed into the lookup.</summary>
    public class GridViewWrapper : DevExpress.Web.ASPxGridView.ASPxGridView
    {
        public FilterExpressionCreator FilterExpressionCreator { get; set; }
    }
}
