// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItem.
using System;
using System.Collections;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings and events of an editor. A standalone editor owns one (its Properties);
    /// grids and bars keep them to make editors for their cells. Events are raised with the editor as sender.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        BaseEdit ownerEdit;
        RepositoryItem source;
        int initCount, lockEvents;
        bool readOnly, autoHeight = true, allowFocused = true, enabled = true;
        BorderStyles borderStyle;

        readonly AppearanceObject appearance = new AppearanceObject();
        readonly AppearanceObject appearanceDisabled = new AppearanceObject();
        readonly AppearanceObject appearanceFocused = new AppearanceObject();
        readonly AppearanceObject appearanceReadOnly = new AppearanceObject();
        readonly UserLookAndFeel lookAndFeel;

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event EventHandler MouseLeave;
        public event EventHandler Enter;
        public event EventHandler Leave;
        public event CancelEventHandler Validating;
        public event EventHandler PropertiesChanged;

        public RepositoryItem()
        {
            lookAndFeel = new UserLookAndFeel(this);
            // Only Appearance is watched here: a change to AppearanceDisabled or AppearanceFocused
            // does not reach the owning editor in this stub, while a DevExpress editor redraws
            // when they change.
            appearance.Changed += (s, e) => OnPropertiesChanged();
        }

        [Browsable(false)] public BaseEdit OwnerEdit => ownerEdit;
        internal void SetOwnerEdit(BaseEdit edit) { ownerEdit = edit; }
        public virtual string EditorTypeName => "BaseEdit";
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public bool IsLoading => initCount > 0;

        public bool ReadOnly { get => readOnly; set { readOnly = value; OnPropertiesChanged(); } }
        public bool Enabled { get => enabled; set { enabled = value; OnPropertiesChanged(); } }
        public bool AutoHeight { get => autoHeight; set { autoHeight = value; OnPropertiesChanged(); } }
        public bool AllowFocused { get => allowFocused; set { allowFocused = value; OnPropertiesChanged(); } }
        public BorderStyles BorderStyle { get => borderStyle; set { borderStyle = value; OnPropertiesChanged(); } }
        public AppearanceObject Appearance => appearance;
        public AppearanceObject AppearanceDisabled => appearanceDisabled;
        public AppearanceObject AppearanceFocused => appearanceFocused;
        public UserLookAndFeel LookAndFeel => lookAndFeel;
        public DefaultBoolean AllowHtmlDraw { get; set; } = DefaultBoolean.Default;
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public AccessibleRole AccessibleRole { get; set; } = AccessibleRole.Default;

        /// <summary>Tells the owning editor to show the settings again.</summary>
        protected internal void OnPropertiesChanged()
        {
            if (initCount > 0) return;
            ownerEdit?.OnPropertiesChanged();
            PropertiesChanged?.Invoke(this, EventArgs.Empty);
        }

        public virtual void BeginInit() { initCount++; }
        public virtual void EndInit() { if (initCount > 0 && --initCount == 0) { OnEndInit(); OnPropertiesChanged(); } }
        protected virtual void OnEndInit() { }
        public void BeginUpdate() { initCount++; }
        public void EndUpdate() { EndInit(); }

        /// <summary>Stops raising events until UnLockEvents.</summary>
        public void LockEvents() { lockEvents++; }
        public void UnLockEvents() { if (lockEvents > 0) lockEvents--; }
        internal bool EventsLocked => lockEvents > 0 || (source != null && source.lockEvents > 0);

        /// <summary>The value's display text, formatted by DisplayFormat.</summary>
        public virtual string GetDisplayText(object editValue) => GetDisplayText(DisplayFormat, editValue);
        public virtual string GetDisplayText(FormatInfo format, object editValue)
        {
            if (editValue == null || editValue is DBNull) return "";
            return (format ?? DisplayFormat).GetDisplayText(editValue);
        }

        /// <summary>A standalone editor of this kind with these settings (used by grids, bars and tree lists for cell editing).</summary>
        public virtual BaseEdit CreateEditor()
        {
            var edit = CreateEditorCore();
            edit.Properties.Assign(this);
            return edit;
        }

        protected virtual BaseEdit CreateEditorCore()
        {
            var t = typeof(BaseEdit).Assembly.GetType("DevExpress.XtraEditors." + EditorTypeName);
            return t != null ? (BaseEdit)Activator.CreateInstance(t) : new TextEdit();
        }

        /// <summary>Copies the settings of another item of the same kind; events of an editor made from it are raised on it too.</summary>
        public virtual void Assign(RepositoryItem item)
        {
            if (item == null || item == this) return;
            BeginUpdate();
            try
            {
                source = item.source ?? item;
                var mine = GetType();
                foreach (var p in item.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance))
                {
                    if (p.GetIndexParameters().Length > 0 || p.DeclaringType == typeof(Component) || p.Name == "Name" || p.Name == "Site") continue;
                    var target = mine.GetProperty(p.Name, BindingFlags.Public | BindingFlags.Instance);
                    if (target == null || target.DeclaringType != p.DeclaringType && !target.DeclaringType.IsAssignableFrom(p.DeclaringType) && !p.DeclaringType.IsAssignableFrom(target.DeclaringType)) continue;
                    object v;
                    try { v = p.GetValue(item); } catch { continue; }
                    if (target.CanWrite && target.GetSetMethod() != null)
                    {
                        try { target.SetValue(this, v); } catch { }
                        continue;
                    }
                    object mineValue;
                    try { mineValue = target.GetValue(this); } catch { continue; }
                    // a property giving the item itself (a look-up's Properties) is not copied into itself again
                    if (mineValue == null || v == null || ReferenceEquals(mineValue, v) || ReferenceEquals(mineValue, this) || ReferenceEquals(v, item)) continue;
                    var assign = mineValue.GetType().GetMethod("Assign", new[] { v.GetType() })
                        ?? mineValue.GetType().GetMethod("Assign", new[] { mineValue.GetType() });
                    if (assign != null) { try { assign.Invoke(mineValue, new[] { v }); } catch { } continue; }
                    if (mineValue is IList list && v is IEnumerable items && !(mineValue is Array))
                    {
                        try { list.Clear(); foreach (var i in items) list.Add(i); } catch { }
                    }
                }
            }
            finally { EndUpdate(); }
        }

        object Sender(object sender) => sender ?? (object)ownerEdit ?? this;

        internal void RaiseEditValueChanged(object sender, EventArgs e)
        {
            if (EventsLocked) return;
            EditValueChanged?.Invoke(Sender(sender), e);
            source?.EditValueChanged?.Invoke(Sender(sender), e);
        }

        internal void RaiseEditValueChanging(object sender, ChangingEventArgs e)
        {
            if (EventsLocked) return;
            EditValueChanging?.Invoke(Sender(sender), e);
            source?.EditValueChanging?.Invoke(Sender(sender), e);
        }

        internal void RaiseClick(object sender, EventArgs e) { if (EventsLocked) return; Click?.Invoke(Sender(sender), e); source?.Click?.Invoke(Sender(sender), e); }
        internal void RaiseDoubleClick(object sender, EventArgs e) { if (EventsLocked) return; DoubleClick?.Invoke(Sender(sender), e); source?.DoubleClick?.Invoke(Sender(sender), e); }
        internal void RaiseKeyDown(object sender, KeyEventArgs e) { if (EventsLocked) return; KeyDown?.Invoke(Sender(sender), e); source?.KeyDown?.Invoke(Sender(sender), e); }
        internal void RaiseKeyUp(object sender, KeyEventArgs e) { if (EventsLocked) return; KeyUp?.Invoke(Sender(sender), e); source?.KeyUp?.Invoke(Sender(sender), e); }
        internal void RaiseKeyPress(object sender, KeyPressEventArgs e) { if (EventsLocked) return; KeyPress?.Invoke(Sender(sender), e); source?.KeyPress?.Invoke(Sender(sender), e); }
        internal void RaiseMouseDown(object sender, MouseEventArgs e) { if (EventsLocked) return; MouseDown?.Invoke(Sender(sender), e); source?.MouseDown?.Invoke(Sender(sender), e); }
        internal void RaiseMouseUp(object sender, MouseEventArgs e) { if (EventsLocked) return; MouseUp?.Invoke(Sender(sender), e); source?.MouseUp?.Invoke(Sender(sender), e); }
        internal void RaiseMouseLeave(object sender, EventArgs e) { if (EventsLocked) return; MouseLeave?.Invoke(Sender(sender), e); source?.MouseLeave?.Invoke(Sender(sender), e); }
        internal void RaiseEnter(object sender, EventArgs e) { if (EventsLocked) return; Enter?.Invoke(Sender(sender), e); source?.Enter?.Invoke(Sender(sender), e); }
        internal void RaiseLeave(object sender, EventArgs e) { if (EventsLocked) return; Leave?.Invoke(Sender(sender), e); source?.Leave?.Invoke(Sender(sender), e); }
        internal void RaiseValidating(object sender, CancelEventArgs e) { if (EventsLocked) return; Validating?.Invoke(Sender(sender), e); source?.Validating?.Invoke(Sender(sender), e); }

        /// <summary>The item whose events an editor made by CreateEditor also raises (null for a standalone editor's own item).</summary>
        internal RepositoryItem Source => source;
    }
}
