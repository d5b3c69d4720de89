// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemButtonEdit.
using System;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        readonly EditorButtonCollection buttons = new EditorButtonCollection();
        TextEditStyles textEditStyle;

        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;

        public RepositoryItemButtonEdit() { buttons.Changed = OnPropertiesChanged; }

        public override string EditorTypeName => "ButtonEdit";
        public EditorButtonCollection Buttons => buttons;
        public TextEditStyles TextEditStyle { get => textEditStyle; set { textEditStyle = value; OnPropertiesChanged(); } }
        public BorderStyles ButtonsStyle { get; set; }

        /// <summary>The button a new editor gets when none was added.</summary>
        protected internal virtual EditorButton CreateDefaultButton() => new EditorButton(ButtonPredefines.Ellipsis);

        internal void RaiseButtonClick(object sender, ButtonPressedEventArgs e)
        {
            if (EventsLocked) return;
            ButtonClick?.Invoke(sender ?? OwnerEdit, e);
            (Source as RepositoryItemButtonEdit)?.ButtonClick?.Invoke(sender ?? OwnerEdit, e);
        }

        internal void RaiseButtonPressed(object sender, ButtonPressedEventArgs e)
        {
            if (EventsLocked) return;
            ButtonPressed?.Invoke(sender ?? OwnerEdit, e);
            (Source as RepositoryItemButtonEdit)?.ButtonPressed?.Invoke(sender ?? OwnerEdit, e);
        }
    }
}
