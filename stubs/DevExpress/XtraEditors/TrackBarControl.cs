// Stand-in for the DevExpress WinForms suite (not served by any registry): TrackBarControl.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A slider: a real TrackBar. EditValue and Value are an Integer.</summary>
    public class TrackBarControl : BaseEdit
    {
        readonly TrackBar bar = new TrackBar { AutoSize = false };

        public TrackBarControl()
        {
            SetInnerControl(bar);
            bar.ValueChanged += (s, e) => { if (!UpdatingInner) SetEditValue(bar.Value, false); };
            base.EditValue = 0;
            OnPropertiesChanged();
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTrackBar();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemTrackBar Properties => (RepositoryItemTrackBar)base.Properties;
        public override string EditorTypeName => "TrackBarControl";

        public int Value
        {
            get { try { return EditValue == null || EditValue is DBNull ? 0 : Convert.ToInt32(EditValue); } catch (FormatException) { return 0; } }
            set => EditValue = value;
        }

        public override object EditValue
        {
            get => base.EditValue;
            set
            {
                if (value != null && !(value is DBNull) && !(value is int)) { try { value = Convert.ToInt32(value); } catch (FormatException) { value = 0; } }
                base.EditValue = value;
            }
        }

        protected internal override void OnPropertiesChanged()
        {
            var p = Properties;
            bar.Minimum = Math.Min(p.Minimum, p.Maximum);
            bar.Maximum = Math.Max(p.Minimum, p.Maximum);
            bar.LargeChange = Math.Max(0, p.LargeChange);
            bar.SmallChange = Math.Max(0, p.SmallChange);
            bar.TickFrequency = Math.Max(1, p.TickFrequency);
            bar.TickStyle = p.TickStyle;
            bar.Orientation = p.Orientation;
            bar.Enabled = Enabled && !p.ReadOnly;
            base.OnPropertiesChanged();
        }

        protected override void UpdateInnerControl()
        {
            int v = Math.Max(bar.Minimum, Math.Min(bar.Maximum, Value));
            if (bar.Value != v) bar.Value = v;
        }
    }
}
