// Stand-in for the DevExpress WinForms suite (not served by any registry): PopupBaseEdit.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.PopupForm;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>An editor with a drop-down. Editors whose inner control is a ComboBox use its own drop-down;
    /// QueryPopUp/Popup/QueryCloseUp/CloseUp/Closed are raised around it.</summary>
    public class PopupBaseEdit : ButtonEdit, DevExpress.Utils.Win.IPopupControl
    {
        bool popupOpen;

        public PopupBaseEdit()
        {
            if (InnerControl is ComboBox cb)
            {
                cb.DropDown += (s, e) => { popupOpen = true; Properties.RaisePopup(this); };
                // When the user closes the list by clicking outside it or with a key, this stub
                // goes straight to CloseUp and Closed without raising QueryCloseUp, so a handler
                // cannot keep the list open the way it can in DevExpress.
                cb.DropDownClosed += (s, e) => OnInnerClosed();
            }
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBase();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemPopupBase Properties => (RepositoryItemPopupBase)base.Properties;
        public override string EditorTypeName => "PopupBaseEdit";
        protected override bool HasOwnDropDownButton => InnerControl is ComboBox;

        public event EventHandler BeforePopup { add => Properties.BeforePopup += value; remove => Properties.BeforePopup -= value; }
        public event CancelEventHandler QueryPopUp { add => Properties.QueryPopUp += value; remove => Properties.QueryPopUp -= value; }
        public event EventHandler Popup { add => Properties.Popup += value; remove => Properties.Popup -= value; }
        public event CancelEventHandler QueryCloseUp { add => Properties.QueryCloseUp += value; remove => Properties.QueryCloseUp -= value; }
        public event CloseUpEventHandler CloseUp { add => Properties.CloseUp += value; remove => Properties.CloseUp -= value; }
        public event ClosedEventHandler Closed { add => Properties.Closed += value; remove => Properties.Closed -= value; }

        /// <summary>The open drop-down window of editors with an own popup (null otherwise).</summary>
        public virtual DevExpress.XtraEditors.Popup.PopupBaseForm PopupWindow => null;

        public bool IsPopupOpen => popupOpen || (InnerControl is ComboBox cb && cb.DroppedDown);

        void OnInnerClosed()
        {
            if (!popupOpen) return;
            popupOpen = false;
            Properties.RaiseCloseUp(this, new CloseUpEventArgs(EditValue, true));
            Properties.RaiseClosed(this, new ClosedEventArgs(PopupCloseMode.Normal));
            OnPopupClosed();
        }

        protected virtual void OnPopupClosed() { }

        /// <summary>Opens the drop-down (unless a QueryPopUp handler cancels).</summary>
        public virtual void ShowPopup()
        {
            if (Properties.ReadOnly || !Properties.RaiseQueryPopUp(this)) return;
            if (InnerControl is ComboBox cb) { cb.Focus(); cb.DroppedDown = true; }
            else { popupOpen = true; OpenPopupWindow(); if (popupOpen) Properties.RaisePopup(this); }
        }

        /// <summary>Editors with a popup of their own (popup container, colour) show it here.</summary>
        protected virtual void OpenPopupWindow() { }

        public virtual void ClosePopup()
        {
            if (!Properties.RaiseQueryCloseUp(this)) return;
            if (InnerControl is ComboBox cb && cb.DroppedDown) cb.DroppedDown = false;
            else if (popupOpen) ClosePopupWindow(PopupCloseMode.Normal);
        }

        protected virtual void ClosePopupWindow(PopupCloseMode mode) { OnPopupWindowClosed(mode, true); }

        /// <summary>Own popups call this when they close.</summary>
        protected void OnPopupWindowClosed(PopupCloseMode mode, bool accept)
        {
            if (!popupOpen) return;
            popupOpen = false;
            Properties.RaiseCloseUp(this, new CloseUpEventArgs(EditValue, accept, mode));
            Properties.RaiseClosed(this, new ClosedEventArgs(mode));
            OnPopupClosed();
        }

        protected override void OnClickButton(EditorButton button)
        {
            if (button.Kind == ButtonPredefines.Combo || button.Kind == ButtonPredefines.DropDown)
            {
                if (IsPopupOpen) ClosePopup(); else ShowPopup();
            }
            base.OnClickButton(button);
        }
    }
}
