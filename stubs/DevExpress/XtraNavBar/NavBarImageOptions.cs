// Stand-in for the DevExpress WinForms suite (not served by any registry): NavBarImageOptions.
namespace DevExpress.XtraNavBar
{
    public class NavBarImageOptions
    {
        internal System.Action Changed;
        int smallImageIndex = -1, largeImageIndex = -1;
        public int SmallImageIndex { get => smallImageIndex; set { smallImageIndex = value; Changed?.Invoke(); } }
        public int LargeImageIndex { get => largeImageIndex; set { largeImageIndex = value; Changed?.Invoke(); } }
        public System.Drawing.Image LargeImage { get; set; }
    }
}
