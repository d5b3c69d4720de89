// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemPopupBase.
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        /// <summary>Raised first when the drop-down is about to open (before QueryPopUp), to fill its list.</summary>
        public event EventHandler BeforePopup;
        public event CancelEventHandler QueryPopUp;
        public event EventHandler Popup;
        public event CancelEventHandler QueryCloseUp;
        public event CloseUpEventHandler CloseUp;
        public event ClosedEventHandler Closed;

        public override string EditorTypeName => "PopupBaseEdit";
        public Size PopupFormMinSize { get; set; }
        public Size PopupFormSize { get; set; }
        public bool PopupSizeable { get; set; } = true;
        public ShowDropDown ShowDropDown { get; set; }

        protected internal override EditorButton CreateDefaultButton() => new EditorButton(ButtonPredefines.Combo);

        internal bool RaiseQueryPopUp(object sender)
        {
            if (!EventsLocked) { BeforePopup?.Invoke(sender ?? OwnerEdit, EventArgs.Empty); (Source as RepositoryItemPopupBase)?.BeforePopup?.Invoke(sender ?? OwnerEdit, EventArgs.Empty); }
            var e = new CancelEventArgs();
            if (!EventsLocked) { QueryPopUp?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemPopupBase)?.QueryPopUp?.Invoke(sender ?? OwnerEdit, e); }
            return !e.Cancel;
        }
        internal void RaisePopup(object sender) { if (EventsLocked) return; Popup?.Invoke(sender ?? OwnerEdit, EventArgs.Empty); (Source as RepositoryItemPopupBase)?.Popup?.Invoke(sender ?? OwnerEdit, EventArgs.Empty); }
        internal bool RaiseQueryCloseUp(object sender)
        {
            var e = new CancelEventArgs();
            if (!EventsLocked) { QueryCloseUp?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemPopupBase)?.QueryCloseUp?.Invoke(sender ?? OwnerEdit, e); }
            return !e.Cancel;
        }
        internal void RaiseCloseUp(object sender, CloseUpEventArgs e) { if (EventsLocked) return; CloseUp?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemPopupBase)?.CloseUp?.Invoke(sender ?? OwnerEdit, e); }
        internal void RaiseClosed(object sender, ClosedEventArgs e) { if (EventsLocked) return; Closed?.Invoke(sender ?? OwnerEdit, e); (Source as RepositoryItemPopupBase)?.Closed?.Invoke(sender ?? OwnerEdit, e); }
    }
}
