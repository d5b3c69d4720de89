// Stand-in for the Windows Script Host's IWshRuntimeLibrary.WshShellClass: the user's special folders and new
// shortcut files.
namespace IWshRuntimeLibrary
{
    public class WshShellClass
    {
        private readonly IWshCollection specialFolders = new WshSpecialFolders();

        public IWshCollection SpecialFolders { get { return specialFolders; } }

        /// <summary>A shortcut to be written at path (by its Save).</summary>
        public object CreateShortcut(string path) { return new WshShortcut(path); }
    }
}
