// Stand-in for the Windows Script Host's special folders collection: "Desktop", "AllUsersDesktop", "StartMenu",
// "Programs", "Startup", "MyDocuments" ... as this machine's folders ("" for a name it does not know).
using System;

namespace IWshRuntimeLibrary
{
    public class WshSpecialFolders : IWshCollection
    {
        public object Item(object index)
        {
            switch (Convert.ToString(index).ToLowerInvariant())
            {
                case "desktop": return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory);
                case "alluserdesktop": case "allusersdesktop": return Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory);
                case "startmenu": return Environment.GetFolderPath(Environment.SpecialFolder.StartMenu);
                case "allusersstartmenu": return Environment.GetFolderPath(Environment.SpecialFolder.CommonStartMenu);
                case "programs": return Environment.GetFolderPath(Environment.SpecialFolder.Programs);
                case "allusersprograms": return Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms);
                case "startup": return Environment.GetFolderPath(Environment.SpecialFolder.Startup);
                case "mydocuments": return Environment.GetFolderPath(Environment.SpecialFolder.Personal);
                case "favorites": return Environment.GetFolderPath(Environment.SpecialFolder.Favorites);
                case "appdata": return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
                default: return "";
            }
        }
    }
}
