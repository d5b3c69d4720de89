// Stand-in for the DevExpress WinForms suite (not served by any registry): VertAlignment.
namespace DevExpress.Utils
{
    public enum VertAlignment { Default = 0, Top = 1, Center = 2, Bottom = 3 }
}
