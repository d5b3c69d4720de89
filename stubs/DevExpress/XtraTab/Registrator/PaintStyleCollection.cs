// Stand-in for the DevExpress WinForms suite (not served by any registry): PaintStyleCollection.
using System.Collections;

namespace DevExpress.XtraTab.Registrator
{
    /// <summary>The registered tab paint styles (a later one replaces an earlier one of the same name). Kept; the stand-in's
    /// tab controls draw as plain WinForms tabs.</summary>
    public class PaintStyleCollection : CollectionBase
    {
        static PaintStyleCollection defaultPaintStyles;
        public static PaintStyleCollection DefaultPaintStyles => defaultPaintStyles ?? (defaultPaintStyles = new PaintStyleCollection());

        public BaseViewInfoRegistrator this[int index] => (BaseViewInfoRegistrator)List[index];
        public BaseViewInfoRegistrator this[string viewName] { get { foreach (BaseViewInfoRegistrator r in List) if (r.ViewName == viewName) return r; return null; } }

        public int Add(BaseViewInfoRegistrator registrator)
        {
            for (int i = 0; i < List.Count; i++) if (this[i].ViewName == registrator.ViewName) { List[i] = registrator; return i; }
            return List.Add(registrator);
        }
    }
}
