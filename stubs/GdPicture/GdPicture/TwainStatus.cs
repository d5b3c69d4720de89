// Stand-in for GdPicture's GdPicture.TwainStatus enumeration: the TWAIN state (1 to 7, as the TWAIN specification numbers them).
namespace GdPicture
{
    public enum TwainStatus
    {
        TWAIN_PRESESSION = 1,
        TWAIN_SM_LOADED = 2,
        TWAIN_SM_OPEN = 3,
        TWAIN_SOURCE_OPEN = 4,
        TWAIN_SOURCE_ENABLED = 5,
        TWAIN_TRANSFER_READY = 6,
        TWAIN_TRANSFERRING = 7,
    }
}
