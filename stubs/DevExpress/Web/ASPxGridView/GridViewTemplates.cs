// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridViewTemplates.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>The templates (rows, cells, headers) set for a grid in markup.</summary>
    public class GridViewTemplates
    {
    }
}
