// Stand-in for the DevExpress WinForms suite (not served by any registry): FormatType.
namespace DevExpress.Utils
{
    public enum FormatType { None = 0, Numeric = 1, DateTime = 2, Custom = 3 }
}
