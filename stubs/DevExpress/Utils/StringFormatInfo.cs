// Stand-in for the DevExpress WinForms suite (not served by any registry): StringFormatInfo.
using System.Drawing;

namespace DevExpress.Utils
{
    /// <summary>A StringFormat wrapped for cached drawing.</summary>
    public class StringFormatInfo
    {
        public StringFormatInfo(StringFormat format) { Value = format; }
        public StringFormat Value { get; }
    }
}
