// Stand-in for Microsoft.Office.Interop.Outlook.Recipient: a person by display name and address
// (the session's current user).
namespace Microsoft.Office.Interop.Outlook
{
    public class Recipient
    {
        public Recipient(string name, string address)
        {
            Name = name;
            Address = address;
        }

        public string Name { get; }
        public string Address { get; }
    }
}
