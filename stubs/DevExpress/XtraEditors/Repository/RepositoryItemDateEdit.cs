// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemDateEdit.
using System;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        DateTime minValue = DateTime.MinValue, maxValue = DateTime.MinValue;

        public override string EditorTypeName => "DateEdit";
        public DateTime MinValue { get => minValue; set { minValue = value; OnPropertiesChanged(); } }
        public DateTime MaxValue { get => maxValue; set { maxValue = value; OnPropertiesChanged(); } }
        public bool AllowClickInactiveDays { get; set; } = true;
        public DateTime NullDate { get; set; } = DateTime.MinValue;
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();

        /// <summary>The .NET date format to show: the edit mask or display format string, else the short date.</summary>
        internal string DateFormat
        {
            get
            {
                var f = !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : DisplayFormat.FormatString;
                if (string.IsNullOrEmpty(f)) return System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern;
                if (f.StartsWith("{0:") && f.EndsWith("}")) f = f.Substring(3, f.Length - 4);
                if (f.Length == 1)
                {
                    var d = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat;
                    switch (f)
                    {
                        case "d": return d.ShortDatePattern;
                        case "D": return d.LongDatePattern;
                        case "g": return d.ShortDatePattern + " " + d.ShortTimePattern;
                        case "G": return d.ShortDatePattern + " " + d.LongTimePattern;
                        case "f": return d.LongDatePattern + " " + d.ShortTimePattern;
                        case "F": return d.FullDateTimePattern;
                        case "t": return d.ShortTimePattern;
                        case "T": return d.LongTimePattern;
                    }
                }
                return f;
            }
        }

        public override string GetDisplayText(DevExpress.Utils.FormatInfo format, object editValue)
        {
            // With the default NullDate, DateTime.MinValue is formatted as a date in this stub,
            // unlike DevExpress, where a value equal to NullDate (DateTime.MinValue by default)
            // shows NullText.
            if (editValue is DateTime dt) return dt == NullDate && NullDate != DateTime.MinValue ? NullText : dt.ToString(DateFormat);
            return base.GetDisplayText(format, editValue);
        }
    }
}
