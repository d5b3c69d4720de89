// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IUIX_Cmd: a command of the editor (its id, name, title, tip, icon and state).
namespace PDFXEdit
{
    public interface IUIX_Cmd
    {
        int ID { get; }
        string Name { get; }
        string Title { get; set; }
        string Tip { get; set; }
        IUIX_Icon Icon { get; set; }
        bool Hidden { get; set; }
        bool Offline { get; set; }
        int ShortcutsCount { get; }
        void RemoveShortcut(int index);
    }
}
