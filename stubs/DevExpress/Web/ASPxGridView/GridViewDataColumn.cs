// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridViewDataColumn.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid column bound to a data field.</summary>
    public class GridViewDataColumn
    {
        public GridViewDataColumn(string fieldName)
        {
            FieldName = fieldName;
        }

        public string FieldName { get; set; }
    }
}
