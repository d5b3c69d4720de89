// Stand-in for the DevExpress WinForms suite (not served by any registry): DateEdit.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.XtraEditors.Popup;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A date editor: a text box (a date typed in the shown format becomes the value) whose drop-down is a real
    /// MonthCalendar (the day clicked becomes the value). EditValue is a DateTime or null (shown blank).</summary>
    public class DateEdit : PopupBaseEdit
    {
        PopupBaseForm window;
        MonthCalendar calendar;
        public override PopupBaseForm PopupWindow => IsPopupOpen ? window : null;

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        public override string EditorTypeName => "DateEdit";

        /// <summary>The value as a date (DateTime.MinValue when empty).</summary>
        public DateTime DateTime
        {
            get
            {
                var v = EditValue;
                if (v is DateTime d) return d;
                if (v == null || v is DBNull) return DateTime.MinValue;
                return DateTime.TryParse(v.ToString(), out var p) ? p : DateTime.MinValue;
            }
            set => EditValue = value;
        }

        protected override void OnInnerTextChanged()
        {
            if (UpdatingInner) return;
            var text = InnerControl.Text.Trim();
            if (text.Length == 0) SetEditValue(null, false);
            else if (DateTime.TryParseExact(text, Properties.DateFormat, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d)) SetEditValue(d, false);
        }

        public override object EditValue
        {
            get => base.EditValue;
            set
            {
                if (value is string s)
                {
                    if (s.Length == 0) value = null;
                    else if (DateTime.TryParse(s, out var d)) value = d;
                }
                base.EditValue = value;
            }
        }

        public override string Text
        {
            get => DisplayText;
            set => EditValue = value;
        }

        protected override void OpenPopupWindow()
        {
            if (window == null)
            {
                calendar = new MonthCalendar { MaxSelectionCount = 1, Font = CalendarFont(Font) };
                calendar.DateSelected += (s, e) => { EditValue = e.Start; ClosePopup(); };
                window = new PopupBaseForm(calendar);
                window.PopupClosed += (s, e) => OnPopupWindowClosed(PopupCloseMode.Normal, true);
            }
            if (Properties.MinValue > calendar.MinDate) calendar.MinDate = Properties.MinValue;
            var day = DateTime == DateTime.MinValue ? DateTime.Today : DateTime;
            calendar.SetDate(day < calendar.MinDate ? calendar.MinDate : day);
            window.ShowUnder(this, calendar.Size);
        }

        /// <summary>Mono's calendar makes its day cells as high as its font's Height and draws no day whose text is taller
        /// (DejaVu Sans at 8.25 pt draws none): the editor's font, a quarter point smaller till a day fits.</summary>
        static Font CalendarFont(Font font)
        {
            using (var bmp = new Bitmap(1, 1))
            using (var g = Graphics.FromImage(bmp))
                for (float size = font.SizeInPoints; size > 6; size -= 0.25f)
                {
                    var f = new Font(font.FontFamily, size, font.Style);
                    if (g.MeasureString("30", f).Height <= f.Height) return f;
                    f.Dispose();
                }
            return font;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) window?.Dispose();
            base.Dispose(disposing);
        }

        protected override void ClosePopupWindow(PopupCloseMode mode) { window?.Close(); }
    }
}
