// Stand-in for the DevExpress WinForms suite (not served by any registry): XtraMessageBox.
using System;
using System.Threading;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraEditors
{
    /// <summary>Message boxes: shown as real WinForms message boxes; the button pressed is returned.</summary>
    public static class XtraMessageBox
    {
        static XtraMessageBox()
        {
            Application.AddMessageFilter(new MessageBoxCharFilter());
        }

        /// <summary>
        /// This property is never read: the text is always made plain, unlike the suite, which
        /// renders HTML tags in the message text when it is on.
        /// </summary>
        public static DefaultBoolean AllowHtmlText { get; set; }

        static string Plain(string text) => HtmlText.ToPlain(text ?? "");

        /// <summary>The UI thread's context, noted by the first XtraForm made.</summary>
        internal static SynchronizationContext UiContext;

        // Mono's WinForms shares one X connection between threads: a box shown from a worker thread runs a
        // second message loop that takes the UI thread's events and hangs it, so the box is shown on the UI thread.
        static DialogResult OnUiThread(Func<DialogResult> show)
        {
            var ui = UiContext;
            if (ui == null || ui == SynchronizationContext.Current) return show();
            var result = DialogResult.None;
            ui.Send(_ => result = show(), null);
            return result;
        }

        public static DialogResult Show(string text) => OnUiThread(() => MessageBox.Show(Plain(text)));
        public static DialogResult Show(string text, string caption) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? ""));
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? "", buttons));
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? "", buttons, icon));
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? "", buttons, icon, defaultButton));
        /// <summary>
        /// The allowHtmlText argument is ignored and the text is still made plain, unlike the
        /// suite, which formats the HTML when it is True.
        /// </summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, DefaultBoolean allowHtmlText) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? "", buttons, icon));
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton, DefaultBoolean allowHtmlText) => OnUiThread(() => MessageBox.Show(Plain(text), caption ?? "", buttons, icon, defaultButton));

        public static DialogResult Show(IWin32Window owner, string text) => OnUiThread(() => MessageBox.Show(owner, Plain(text)));
        public static DialogResult Show(IWin32Window owner, string text, string caption) => OnUiThread(() => MessageBox.Show(owner, Plain(text), caption ?? ""));
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) => OnUiThread(() => MessageBox.Show(owner, Plain(text), caption ?? "", buttons));
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => OnUiThread(() => MessageBox.Show(owner, Plain(text), caption ?? "", buttons, icon));
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => OnUiThread(() => MessageBox.Show(owner, Plain(text), caption ?? "", buttons, icon, defaultButton));

        /// <summary>
        /// The look-and-feel argument is ignored here, unlike the suite, which draws the box in
        /// that look and feel.
        /// </summary>
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text) => Show(text);
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption) => Show(text, caption);
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption, MessageBoxButtons buttons) => Show(text, caption, buttons);
        public static DialogResult Show(UserLookAndFeel lookAndFeel, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => Show(text, caption, buttons, icon);
        public static DialogResult Show(UserLookAndFeel lookAndFeel, IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => Show(owner, text, caption, buttons, icon);
    }
}
