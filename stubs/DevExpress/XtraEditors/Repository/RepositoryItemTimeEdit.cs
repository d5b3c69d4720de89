// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemTimeEdit.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit
    {
        public override string EditorTypeName => "TimeEdit";
        protected internal override DevExpress.XtraEditors.Controls.EditorButton CreateDefaultButton() => null;
        public DevExpress.XtraEditors.Repository.TimeFormat TimeFormat { get; set; }
        public DevExpress.XtraEditors.Repository.TimeEditStyle TimeEditStyle { get; set; }

        /// <summary>The .NET time format to show: the edit mask or display format string, else the long time.</summary>
        internal string TimeFormatString
        {
            get
            {
                var f = !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : DisplayFormat.FormatString;
                if (string.IsNullOrEmpty(f) || f == "T") return System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern;
                if (f == "t") return System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern;
                return f;
            }
        }
    }
}
