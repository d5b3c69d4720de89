// Stand-in for a colour the PDF-XChange editor's helper extension makes (IColor of IAUX_Inst.CreateColor): red, green
// and blue from 0 to 1, set by SetRGB.
using System;
using System.Drawing;

namespace PDFXEditStandIn
{
    public sealed class AuxColor
    {
        public Color Value = Color.Black;

        public void SetRGB(float r, float g, float b)
        {
            Value = Color.FromArgb(Part(r), Part(g), Part(b));
        }

        private static int Part(float value) { return (int)Math.Round(Math.Max(0f, Math.Min(1f, value)) * 255); }
    }
}
