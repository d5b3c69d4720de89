// Stand-in for Redemption.AddressEntry: a sender or recipient with its name, address and MAPI
// properties (PR_EMAIL: the Internet address).
namespace Redemption
{
    public class AddressEntry
    {
        public AddressEntry(string name, string address)
        {
            Name = name;
            Address = address;
        }

        public string Name { get; }
        public string Address { get; }

        public object Fields(int PropTag) => PropTag == SafeItem.PR_EMAIL ? Address : null;
    }
}
