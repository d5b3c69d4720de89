// Stand-in for the DevExpress WinForms suite (not served by any registry): DropDownArrowStyle.
namespace DevExpress.XtraEditors
{
    public enum DropDownArrowStyle { Default = 0, SplitButton = 1, Show = 2, Hide = 3 }
}
