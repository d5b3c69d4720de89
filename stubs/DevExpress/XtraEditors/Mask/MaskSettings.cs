// Stand-in for the DevExpress WinForms suite (not served by any registry): MaskSettings.
using System.Collections.Generic;

namespace DevExpress.XtraEditors.Mask
{
    /// <summary>Newer-style mask settings (named values set with Set). Remembered.</summary>
    public class MaskSettings
    {
        readonly Dictionary<string, object> values = new Dictionary<string, object>(System.StringComparer.OrdinalIgnoreCase);
        internal MaskProperties Mask { get; set; }

        public void Set(string name, object value)
        {
            values[name] = value;
            if (Mask != null && string.Equals(name, "mask", System.StringComparison.OrdinalIgnoreCase)) Mask.EditMask = value as string ?? "";
        }

        public object Get(string name) => values.TryGetValue(name, out var v) ? v : null;
    }
}
