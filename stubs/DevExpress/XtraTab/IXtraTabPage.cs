// Stand-in for the DevExpress WinForms suite (not served by any registry): IXtraTabPage.
namespace DevExpress.XtraTab
{
    public interface IXtraTabPage
    {
        string Text { get; }
        bool PageVisible { get; }
        bool PageEnabled { get; }
    }
}
