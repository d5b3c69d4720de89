// Stand-in for the DevExpress ASP.NET suite (not served by any registry): ASPxGridView.
using System.Collections.Generic;
using System.Web.UI.WebControls;

namespace DevExpress.Web.ASPxGridView
{
    /// <summary>A web data grid: its settings, columns and selected rows.</summary>
    public class ASPxGridView : WebControl
    {
        public ASPxGridView()
        {
            Selection = new GridViewSelection(this);
        }

        public bool EnableRowsCache { get; set; } = true;
        public bool EnableCallbackCompression { get; set; } = true;
        public bool EnableCallBacks { get; set; } = true;
        public bool AccessibilityCompliant { get; set; }
        public string Caption { get; set; } = "";
        public string SummaryText { get; set; } = "";
        public string PreviewFieldName { get; set; } = "";
        public bool DataSourceForceStandardPaging { get; set; }

        public GridViewTemplates Templates { get; } = new GridViewTemplates();
        public Dictionary<string, object> JSProperties { get; } = new Dictionary<string, object>();
        public ASPxSummaryItemCollection TotalSummary { get; } = new ASPxSummaryItemCollection();
        public ASPxSummaryItemCollection GroupSummary { get; } = new ASPxSummaryItemCollection();

        public ASPxGridViewBehaviorSettings SettingsBehavior { get; } = new ASPxGridViewBehaviorSettings();
        public ASPxGridViewPagerSettings SettingsPager { get; } = new ASPxGridViewPagerSettings();
        public ASPxGridViewEditingSettings SettingsEditing { get; } = new ASPxGridViewEditingSettings();
        public ASPxGridViewSettings Settings { get; } = new ASPxGridViewSettings();
        public ASPxGridViewTextSettings SettingsText { get; } = new ASPxGridViewTextSettings();
        public ASPxGridViewLoadingPanelSettings SettingsLoadingPanel { get; } = new ASPxGridViewLoadingPanelSettings();
        public ASPxGridViewCookiesSettings SettingsCookies { get; } = new ASPxGridViewCookiesSettings();
        public ASPxGridViewDetailSettings SettingsDetail { get; } = new ASPxGridViewDetailSettings();
        public ASPxGridViewPopupControlSettings SettingsPopup { get; } = new ASPxGridViewPopupControlSettings();
        public ASPxGridViewCustomizationWindowSettings SettingsCustomizationWindowInternal { get; } = new ASPxGridViewCustomizationWindowSettings();

        /// <summary>The columns bound to data fields, in column order.</summary>
        public List<GridViewDataColumn> DataColumns { get; } = new List<GridViewDataColumn>();

        public GridViewSelection Selection { get; }
    }
}
