// Stand-in for the PDF-XChange editor's helper extension (IAUX_Inst): error codes as text, colours.
using System.ComponentModel;
using PDFXEdit;

namespace PDFXEditStandIn
{
    public sealed class Aux : IAUX_Inst
    {
        public string FormatHRESULT(int hr, int flags = 0)
        {
            return string.Format("0x{0:X8}: {1}", hr, new Win32Exception(hr & 0xFFFF).Message);
        }

        /// <summary>A new colour (black until set); only the RGB kind is made here.</summary>
        public object CreateColor(ColorType type) { return new AuxColor(); }
    }
}
