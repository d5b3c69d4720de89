// Stand-in for the DevExpress WinForms suite (not served by any registry): MaskProperties.
using System.Globalization;

namespace DevExpress.XtraEditors.Mask
{
    /// <summary>Input mask settings of a text editor. Remembered; the stand-in's text box does not enforce them.</summary>
    public class MaskProperties
    {
        public string EditMask { get; set; } = "";
        public MaskType MaskType { get; set; }
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool IgnoreMaskBlank { get; set; } = true;
        public bool SaveLiteral { get; set; } = true;
        public bool ShowPlaceHolders { get; set; } = true;
        public char PlaceHolder { get; set; } = '_';
        public bool BeepOnError { get; set; }
        public bool AutoComplete { get; set; }
        public CultureInfo Culture { get; set; }

        public void Assign(MaskProperties source)
        {
            if (source == null) return;
            EditMask = source.EditMask; MaskType = source.MaskType; UseMaskAsDisplayFormat = source.UseMaskAsDisplayFormat;
            IgnoreMaskBlank = source.IgnoreMaskBlank; SaveLiteral = source.SaveLiteral; ShowPlaceHolders = source.ShowPlaceHolders;
            PlaceHolder = source.PlaceHolder; BeepOnError = source.BeepOnError; Culture = source.Culture;
        }
    }
}
