// Stand-in for the DevExpress WinForms suite (not served by any registry): FormatInfo.
using System;

namespace DevExpress.Utils
{
    /// <summary>How a value is turned into display text.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }

        /// <summary>The value formatted with FormatString ("{0:...}" composite or a plain format string).</summary>
        public virtual string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (string.IsNullOrEmpty(FormatString) || FormatType == FormatType.None) return Convert.ToString(value);
            if (FormatString.Contains("{0")) return string.Format(Format, FormatString, value);
            if (value is IFormattable f) return f.ToString(FormatString, Format);
            return Convert.ToString(value);
        }

        public void Assign(FormatInfo info)
        {
            if (info == null) return;
            FormatType = info.FormatType; FormatString = info.FormatString; Format = info.Format;
        }

        public void Reset() { FormatType = FormatType.None; FormatString = ""; Format = null; }
    }
}
