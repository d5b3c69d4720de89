// Stand-in for the DevExpress WinForms suite (not served by any registry): BarCodeControl.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>Draws a QR code of BinaryData (or of Text) with the QRCoder library, scaled to fit (Module pixels per module
    /// unless AutoModule) and placed by the alignments; ShowText writes the text under it.</summary>
    public class BarCodeControl : Control
    {
        byte[] binaryData;
        ArrayList matrix;
        BorderStyles borderStyle;

        public BarCodeControl()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint, true);
            BackColor = Color.White;
        }

        /// <summary>The bytes to encode.</summary>
        public byte[] BinaryData { get => binaryData; set { binaryData = value; Encode(); } }
        public override string Text { get => base.Text; set { base.Text = value; if (binaryData == null) Encode(); } }
        public bool AutoModule { get; set; }
        public double Module { get; set; } = 2;
        public bool ShowText { get; set; } = true;
        /// <summary>The code's kind (the suite's generator object); codes are drawn as QR codes.</summary>
        public object Symbology { get; set; }
        public HorzAlignment HorizontalAlignment { get; set; }
        public VertAlignment VerticalAlignment { get; set; }
        public HorzAlignment HorizontalTextAlignment { get; set; }
        public VertAlignment VerticalTextAlignment { get; set; }
        public BorderStyles BorderStyle { get => borderStyle; set { borderStyle = value; Invalidate(); } }

        void Encode()
        {
            matrix = null;
            using (var gen = new QRCoder.QRCodeGenerator())
            {
                QRCoder.QRCodeData data = null;
                // Error correction is fixed at level M here; the suite takes it from the
                // symbology's settings.
                if (binaryData != null && binaryData.Length > 0) data = gen.CreateQrCode(binaryData, QRCoder.QRCodeGenerator.ECCLevel.M);
                else if (!string.IsNullOrEmpty(Text)) data = gen.CreateQrCode(Text, QRCoder.QRCodeGenerator.ECCLevel.M);
                if (data != null) matrix = new ArrayList(data.ModuleMatrix);
            }
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var area = ClientRectangle;
            // Every style but NoBorder and Default gives the same thin ControlDark line here; the
            // suite draws each style its own way.
            if (borderStyle != BorderStyles.NoBorder && borderStyle != BorderStyles.Default) ControlPaint.DrawBorder(e.Graphics, area, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            string caption = binaryData != null ? "" : Text;
            int textHeight = ShowText && !string.IsNullOrEmpty(caption) ? Font.Height + 2 : 0;
            if (matrix == null || matrix.Count == 0) return;
            int n = matrix.Count;
            int avail = Math.Min(area.Width, area.Height - textHeight);
            int module = AutoModule ? Math.Max(1, avail / n) : Math.Max(1, (int)Math.Round(Module));
            int size = module * n;
            int x = HorizontalAlignment == HorzAlignment.Near ? 0 : HorizontalAlignment == HorzAlignment.Far ? area.Width - size : (area.Width - size) / 2;
            int y = VerticalAlignment == VertAlignment.Top ? 0 : VerticalAlignment == VertAlignment.Bottom ? area.Height - textHeight - size : (area.Height - textHeight - size) / 2;
            using (var b = new SolidBrush(ForeColor.IsEmpty ? Color.Black : ForeColor))
                for (int r = 0; r < n; r++)
                {
                    var row = (BitArray)matrix[r];
                    for (int c = 0; c < row.Length; c++) if (row[c]) e.Graphics.FillRectangle(b, x + c * module, y + r * module, module, module);
                }
            // This stub ignores HorizontalTextAlignment and VerticalTextAlignment, always centring
            // the text under the code; the suite places it by them.
            if (textHeight > 0)
                TextRenderer.DrawText(e.Graphics, caption, Font, new Rectangle(0, y + size + 2, area.Width, textHeight), ForeColor, TextFormatFlags.HorizontalCenter);
        }
    }
}
