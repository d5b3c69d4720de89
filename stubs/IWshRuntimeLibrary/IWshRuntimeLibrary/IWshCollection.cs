// Stand-in for the Windows Script Host's IWshRuntimeLibrary.IWshCollection: a collection read by name.
namespace IWshRuntimeLibrary
{
    public interface IWshCollection
    {
        object Item(object index);
    }
}
