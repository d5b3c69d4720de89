// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridViewBehaviorSettings.
namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A grid's behaviour settings.</summary>
    public class ASPxGridViewBehaviorSettings
    {
        /// <summary>When true, selecting a row clears the other selected rows.</summary>
        public bool AllowSelectSingleRowOnly { get; set; }
    }
}
