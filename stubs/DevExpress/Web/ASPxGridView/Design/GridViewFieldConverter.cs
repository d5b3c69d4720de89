// Stand-in for the DevExpress ASP.NET suite (not served by any registry): GridViewFieldConverter.
using System.ComponentModel;

namespace DevExpress.Web.ASPxGridView.Design
{
    /// <summary>Designer converter of a field-name property: the name is edited as a string.</summary>
    public class GridViewFieldConverter : StringConverter
    {
    }
}
