// Stand-in for the DevExpress WinForms suite (not served by any registry): ProgressBarControl.
using System;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>A progress bar: a real ProgressBar. EditValue and Position are an Integer.</summary>
    public class ProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar = new ProgressBar();

        public ProgressBarControl()
        {
            SetInnerControl(bar);
            base.EditValue = 0;
            OnPropertiesChanged();
        }

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemProgressBar();
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public new RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)base.Properties;
        public override string EditorTypeName => "ProgressBarControl";

        public int Position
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
                if (value is int i) value = Math.Max(Properties.Minimum, Math.Min(Properties.Maximum, i));
                base.EditValue = value;
            }
        }

        public void Increment(int value) { Position = Position + value; }

        /// <summary>Moves the bar on by its Properties.Step.</summary>
        public void PerformStep() { Increment(Properties.Step); }

        protected internal override void OnPropertiesChanged()
        {
            bar.Minimum = Math.Min(Properties.Minimum, Properties.Maximum);
            bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum);
            bar.Step = Properties.Step;
            base.OnPropertiesChanged();
        }

        protected override void UpdateInnerControl()
        {
            int v = Math.Max(bar.Minimum, Math.Min(bar.Maximum, Position));
            if (bar.Value != v) bar.Value = v;
        }
    }
}
