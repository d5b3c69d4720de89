// Stand-in for the Windows Script Host's IWshRuntimeLibrary.IWshShortcut: a shortcut's target, description and icon.
namespace IWshRuntimeLibrary
{
    public interface IWshShortcut
    {
        string TargetPath { get; set; }
        string Description { get; set; }
        string IconLocation { get; set; }
        void Save();
    }
}
