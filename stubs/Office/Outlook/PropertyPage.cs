// Stand-in for Microsoft.Office.Interop.Outlook.PropertyPage: a page an add-in adds to Outlook's
// Options dialog (Apply when the user applies, Dirty while there are changes to apply).
namespace Microsoft.Office.Interop.Outlook
{
    public interface PropertyPage
    {
        void Apply();
        bool Dirty { get; }
        void GetPageInfo(ref string HelpFile, ref int HelpContext);
    }
}
