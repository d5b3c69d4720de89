// Stand-in for GdPicture's GdPicture.TwainPaperSize enumeration: the paper size a TWAIN source scans (TWAIN's ICAP_SUPPORTEDSIZES codes).
namespace GdPicture
{
    public enum TwainPaperSize
    {
        TwainPaperNone = 0,
        TwainPaperA4 = 1,
        TwainPaperB5 = 2,
        TwainPaperLetterLtr = 3,
        TwainPaperLegal = 4,
        TwainPaperA5 = 5,
        TwainPaperB4 = 6,
        TwainPaperB6 = 7,
        TwainPaperUSLedgerTabloid = 9,
        TwainPaperUSExecutive = 10,
        TwainPaperA3 = 11,
    }
}
