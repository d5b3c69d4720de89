// Stand-in for the DevExpress WinForms suite (not served by any registry): RepositoryItemTrackBar.
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemTrackBar : RepositoryItem
    {
        int minimum, maximum = 10, largeChange = 5, smallChange = 1, tickFrequency = 1;
        TickStyle tickStyle = TickStyle.BottomRight;
        Orientation orientation;

        public override string EditorTypeName => "TrackBarControl";
        public int Minimum { get => minimum; set { minimum = value; OnPropertiesChanged(); } }
        public int Maximum { get => maximum; set { maximum = value; OnPropertiesChanged(); } }
        public int LargeChange { get => largeChange; set { largeChange = value; OnPropertiesChanged(); } }
        public int SmallChange { get => smallChange; set { smallChange = value; OnPropertiesChanged(); } }
        public int TickFrequency { get => tickFrequency; set { tickFrequency = value; OnPropertiesChanged(); } }
        public TickStyle TickStyle { get => tickStyle; set { tickStyle = value; OnPropertiesChanged(); } }
        public Orientation Orientation { get => orientation; set { orientation = value; OnPropertiesChanged(); } }
        public bool ShowValueToolTip { get; set; }
        public AppearanceObject LabelAppearance { get; } = new AppearanceObject();
    }
}
