// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemPopupContainerEdit.
namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase
    {
        public override string EditorTypeName => "PopupContainerEdit";
        /// <summary>The control shown in the drop-down.</summary>
        public PopupContainerControl PopupControl { get; set; }
    }
}
