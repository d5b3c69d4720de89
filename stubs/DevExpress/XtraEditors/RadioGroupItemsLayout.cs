// Stand-in for the DevExpress WinForms suite (not served by any registry): RadioGroupItemsLayout.
namespace DevExpress.XtraEditors
{
    public enum RadioGroupItemsLayout { Default = 0, Column = 1, Flow = 2 }
}
