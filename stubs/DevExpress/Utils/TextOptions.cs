// Stand-in for the DevExpress WinForms suite (not served by any registry): TextOptions.
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Text layout options of an appearance; turned into System.Drawing/WinForms alignment by its owners.</summary>
    public class TextOptions
    {
        HorzAlignment hAlignment; VertAlignment vAlignment; WordWrap wordWrap; Trimming trimming; HKeyPrefix hotkeyPrefix;
        internal System.Action Changed;

        public HorzAlignment HAlignment { get => hAlignment; set { hAlignment = value; Changed?.Invoke(); } }
        public VertAlignment VAlignment { get => vAlignment; set { vAlignment = value; Changed?.Invoke(); } }
        public WordWrap WordWrap { get => wordWrap; set { wordWrap = value; Changed?.Invoke(); } }
        public Trimming Trimming { get => trimming; set { trimming = value; Changed?.Invoke(); } }
        public HKeyPrefix HotkeyPrefix { get => hotkeyPrefix; set { hotkeyPrefix = value; Changed?.Invoke(); } }

        public void Assign(TextOptions source)
        {
            if (source == null) return;
            hAlignment = source.hAlignment; vAlignment = source.vAlignment; wordWrap = source.wordWrap;
            trimming = source.trimming; hotkeyPrefix = source.hotkeyPrefix; Changed?.Invoke();
        }

        public void Reset() { hAlignment = 0; vAlignment = 0; wordWrap = 0; trimming = 0; hotkeyPrefix = 0; Changed?.Invoke(); }

        /// <summary>The alignment as a WinForms ContentAlignment (defaults: near/center).</summary>
        internal ContentAlignment ToContentAlignment(HorzAlignment defH = HorzAlignment.Near, VertAlignment defV = VertAlignment.Center)
        {
            var h = hAlignment == HorzAlignment.Default ? defH : hAlignment;
            var v = vAlignment == VertAlignment.Default ? defV : vAlignment;
            int col = h == HorzAlignment.Center ? 1 : h == HorzAlignment.Far ? 2 : 0;
            int row = v == VertAlignment.Top ? 0 : v == VertAlignment.Bottom ? 2 : 1;
            ContentAlignment[] map = { ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight,
                ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight,
                ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight };
            return map[row * 3 + col];
        }

        internal HorizontalAlignment ToHorizontalAlignment()
        {
            return hAlignment == HorzAlignment.Center ? HorizontalAlignment.Center
                : hAlignment == HorzAlignment.Far ? HorizontalAlignment.Right : HorizontalAlignment.Left;
        }

        /// <summary>
        /// HotkeyPrefix is not carried over, so the StringFormat keeps HotkeyPrefix.None and an
        /// &amp; is drawn as it is; DevExpress applies the prefix setting in its own string
        /// formats.
        /// </summary>
        internal StringFormat ToStringFormat()
        {
            var sf = new StringFormat();
            sf.Alignment = hAlignment == HorzAlignment.Center ? StringAlignment.Center : hAlignment == HorzAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
            sf.LineAlignment = vAlignment == VertAlignment.Top ? StringAlignment.Near : vAlignment == VertAlignment.Bottom ? StringAlignment.Far : StringAlignment.Center;
            if (wordWrap != WordWrap.Wrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
            if (trimming == Trimming.EllipsisCharacter) sf.Trimming = StringTrimming.EllipsisCharacter;
            else if (trimming == Trimming.EllipsisWord) sf.Trimming = StringTrimming.EllipsisWord;
            else if (trimming == Trimming.EllipsisPath) sf.Trimming = StringTrimming.EllipsisPath;
            else if (trimming == Trimming.Word) sf.Trimming = StringTrimming.Word;
            else if (trimming == Trimming.Character) sf.Trimming = StringTrimming.Character;
            return sf;
        }
    }
}
