// Stand-in for the DevExpress WinForms suite (not served by any registry): ButtonPredefines.
namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines
    {
        Ellipsis = 0, Glyph = 1, Close = 2, Right = 3, Left = 4, Up = 5, Down = 6, OK = 7, Plus = 8, Minus = 9,
        Undo = 10, Redo = 11, Delete = 12, SpinUp = 13, SpinDown = 14, SpinLeft = 15, SpinRight = 16,
        Combo = 17, DropDown = 18, Search = 19, Clear = 20, Separator = 21
    }
}
