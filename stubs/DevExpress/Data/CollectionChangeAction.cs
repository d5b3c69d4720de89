// Stand-in for the DevExpress WinForms suite (not served by any registry): CollectionChangeAction.
namespace DevExpress.Data
{
    public enum CollectionChangeAction { Add = 1, Remove = 2, Refresh = 3 }
}
