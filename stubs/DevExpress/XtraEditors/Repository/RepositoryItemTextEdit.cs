// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemTextEdit.
using System;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTextEdit : RepositoryItem
    {
        int maxLength; char passwordChar; bool useSystemPasswordChar, hideSelection = true, validateOnEnterKey;
        CharacterCasing characterCasing; string nullText = "", nullValuePrompt = "";
        readonly MaskProperties mask = new MaskProperties();
        readonly MaskSettings maskSettings = new MaskSettings();

        public RepositoryItemTextEdit() { maskSettings.Mask = mask; }

        public override string EditorTypeName => "TextEdit";
        public int MaxLength { get => maxLength; set { maxLength = value; OnPropertiesChanged(); } }
        public char PasswordChar { get => passwordChar; set { passwordChar = value; OnPropertiesChanged(); } }
        public bool UseSystemPasswordChar { get => useSystemPasswordChar; set { useSystemPasswordChar = value; OnPropertiesChanged(); } }
        public CharacterCasing CharacterCasing { get => characterCasing; set { characterCasing = value; OnPropertiesChanged(); } }
        public bool HideSelection { get => hideSelection; set { hideSelection = value; OnPropertiesChanged(); } }
        public string NullText { get => nullText; set { nullText = value ?? ""; OnPropertiesChanged(); } }
        public string NullValuePrompt { get => nullValuePrompt; set { nullValuePrompt = value ?? ""; OnPropertiesChanged(); } }
        public DevExpress.Utils.DefaultBoolean AllowNullInput { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public bool ValidateOnEnterKey { get => validateOnEnterKey; set => validateOnEnterKey = value; }
        public MaskProperties Mask => mask;
        public MaskSettings MaskSettings => maskSettings;
        public bool AllowMouseWheel { get; set; } = true;

        /// <summary>Raised as the editor's text changes, to mark parts of it (in-place editors too).</summary>
        public event TextEditCustomHighlightTextEventHandler CustomHighlightText;

        internal void RaiseCustomHighlightText(object sender, TextEditCustomHighlightTextEventArgs e)
        {
            if (EventsLocked) return;
            CustomHighlightText?.Invoke(sender, e);
            if (Source is RepositoryItemTextEdit source && !ReferenceEquals(source, this)) source.CustomHighlightText?.Invoke(sender, e);
        }
    }
}
