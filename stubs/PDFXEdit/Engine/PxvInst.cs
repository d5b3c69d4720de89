// Stand-in for the PDF-XChange editor instance (PXV_Inst): ids of names, its extensions (AFS, AUX, PXC, UIX),
// the structure extension (PXS), its window, operations, the save dialog and the export converters to Word, Excel and
// PowerPoint (ExportConverter). It loads no plug-ins; the licence key given to Init is accepted and does nothing.
using System;
using System.Windows.Forms;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public class PxvInst : PXV_Inst
    {
        public readonly EditorHost Host;
        private readonly MainView view;
        private readonly Afs afs = new Afs();
        private readonly Aux aux = new Aux();
        private readonly PxcInst pxc = new PxcInst();
        private readonly Pxs pxs;
        private readonly ExportConverter[] converters = { new ExportConverter("conv.exp.office.docx"), new ExportConverter("conv.exp.office.xlsx"), new ExportConverter("conv.exp.office.pptx") };

        public PxvInst() : this(new EditorHost()) { }

        public PxvInst(EditorHost host)
        {
            Host = host;
            view = new MainView(host);
            pxs = new Pxs(host);
        }

        public int Str2ID(string name, bool create = true) { return Host.Str2ID(name, create); }

        public object GetExtension(string name)
        {
            switch ((name ?? "").ToUpperInvariant())
            {
                case "AFS": return afs;
                case "AUX": return aux;
                case "PXC": return pxc;
                case "UIX": return Host.Ui;
                case "PXS": return pxs;
                default: return null;
            }
        }

        public IString CreateString(string value) { return new SdkString(value); }
        public void Init(object a = null, string key = "", object b = null, object c = null, object d = null, int flags = 0, object e = null) { }
        public void Shutdown(int flags = 0) { }
        public void AddPluginFromFile(string path) { }
        public void StartLoadingPlugins() { }
        public void FinishLoadingPlugins() { }
        public int ExportConvertersCount { get { return converters.Length; } }
        public IPXV_ExportConverter ExportConverter(int index) { return converters[index]; }
        public ICab GetFormatConverterParams(bool import, string id) { return new Cab(); }
        public IOperation CreateOp(int id) { return new Operation(Host.NameOf(id), Host); }
        public IPXV_MainFrame MainFrm(int index) { return view; }
        public IPXV_MainFrame ActiveMainFrm { get { return view; } }
        public IPXV_MainView ActiveMainView { get { return view; } }
        public IPXV_Document ActiveDoc { get { return Host.Document; } }
        public void LockCmdCustomizationEvent() { Host.LockCount++; }

        public void UnlockCmdCustomizationEvent()
        {
            if (Host.LockCount > 0) Host.LockCount--;
            Host.Changed();
        }

        /// <summary>
        /// This stub ignores the language and SaveUserSettings writes nothing, while the editor
        /// switches its interface language and stores its user settings.
        /// </summary>
        public void SetCurrentUILang(string lang) { }
        public void SaveUserSettings(object target = null, int flags = 0) { }

        public IPXV_SaveFileDlgRes ShowSaveFileDlg(string filter, string dir, string name, string ext, string title, int flags, bool a, bool b, int owner)
        {
            using (var dialog = new SaveFileDialog { Filter = filter, InitialDirectory = dir, FileName = name, DefaultExt = ext, Title = title })
                return dialog.ShowDialog() == DialogResult.OK ? new SaveFileDlgRes(afs.StringToName(dialog.FileName)) : null;
        }

        /// <summary>Runs one of the editor's own commands by id or name.</summary>
        public void ExecUICmd2(object cmd, bool a = false, object b = null)
        {
            string name = cmd is string ? (string)cmd : Host.NameOf(Convert.ToInt32(cmd));
            if (Host.RunBuiltIn != null && name != null)
                Host.RunBuiltIn(name);
        }

        /// <summary>
        /// The editor runs the code in its JavaScript engine; this stub always throws instead.
        /// </summary>
        public void ExecuteJS(IUIX_Obj target, string code, PXV_ActionTriggerClass cls, PXV_ActionTriggerSubclass sub, object a, object b)
        {
            throw new NotSupportedException("This editor runs no JavaScript.");
        }
    }
}
