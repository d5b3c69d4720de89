// Stand-in for GdPicture's GdPicture.LicenseManager: registering the SDK's licence key is accepted and does nothing.
namespace GdPicture
{
    public class LicenseManager
    {
        public bool RegisterKEY(string key) { return true; }
    }
}
