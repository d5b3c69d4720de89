// Stand-in for GdPicture's GdPicture10.LicenseManager: registering the SDK's licence key is accepted and does nothing.
namespace GdPicture10
{
    public class LicenseManager
    {
        public bool RegisterKEY(string key) { return true; }
    }
}
