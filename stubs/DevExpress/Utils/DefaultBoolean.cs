// Stand-in for the DevExpress WinForms suite (not served by any registry): DefaultBoolean.
namespace DevExpress.Utils
{
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
}
