// Stand-in for the PDF-XChange editor ActiveX's PDFXEdit.IPXV_Inst: the editor instance.
namespace PDFXEdit
{
    public interface IPXV_Inst
    {
        int Str2ID(string name, bool create = true);
        object GetExtension(string name);
        IString CreateString(string value);
        void Init(object a = null, string key = "", object b = null, object c = null, object d = null, int flags = 0, object e = null);
        void Shutdown(int flags = 0);
        void AddPluginFromFile(string path);
        void StartLoadingPlugins();
        void FinishLoadingPlugins();
        int ExportConvertersCount { get; }
        IPXV_ExportConverter ExportConverter(int index);
        ICab GetFormatConverterParams(bool import, string id);
        IOperation CreateOp(int id);
        IPXV_MainFrame MainFrm(int index);
        IPXV_MainFrame ActiveMainFrm { get; }
        IPXV_MainView ActiveMainView { get; }
        IPXV_Document ActiveDoc { get; }
        void LockCmdCustomizationEvent();
        void UnlockCmdCustomizationEvent();
        void SetCurrentUILang(string lang);
        IPXV_SaveFileDlgRes ShowSaveFileDlg(string filter, string dir, string name, string ext, string title, int flags, bool a, bool b, int owner);
        void ExecUICmd2(object cmd, bool a = false, object b = null);
        void ExecuteJS(IUIX_Obj target, string code, PXV_ActionTriggerClass cls, PXV_ActionTriggerSubclass sub, object a, object b);
        void SaveUserSettings(object target = null, int flags = 0);
    }
}
