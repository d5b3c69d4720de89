// Host example: does what InstallUtil or the setup's custom action does with the web manager's
// installer class (Mono's installutil gives it no install context). It loads the program named on
// the command line, creates each [RunInstaller(true)] installer with the other /NAME=value
// arguments as its context parameters (e.g. /ALLUSERS=1) and calls Install, keeping the saved
// state in <program>.InstallState; with /u it calls Uninstall with that state.
//   mono SetupHost.exe [/u] [/ALLUSERS=1] path/to/dvWebMgr.exe
using System;
using System.Collections;
using System.ComponentModel;
using System.Configuration.Install;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;
using System.Text.RegularExpressions;

static class SetupHost
{
    [STAThread]
    static int Main(string[] args)
    {
        bool uninstall = args.Contains("/u", StringComparer.OrdinalIgnoreCase);
        // The options are /u and /NAME=value; any other argument (an absolute path too) is the program.
        Func<string, bool> isParameter = a => Regex.IsMatch(a, @"^/\w+=");
        string program = Path.GetFullPath(args.Last(a => !isParameter(a) && !a.Equals("/u", StringComparison.OrdinalIgnoreCase)));
        // NAME=value: Mono's InstallContext keeps a leading "/" in the name.
        string[] parameters = args.Where(isParameter).Select(a => a.Substring(1)).ToArray();
        string stateFile = Path.ChangeExtension(program, ".InstallState");
        var formatter = new BinaryFormatter();
        // The program's own libraries (its resource reader among them) are found beside it.
        AppDomain.CurrentDomain.AssemblyResolve += (sender, e) =>
        {
            string path = Path.Combine(Path.GetDirectoryName(program), new AssemblyName(e.Name).Name + ".dll");
            return File.Exists(path) ? Assembly.LoadFrom(path) : null;
        };
        foreach (Type type in Assembly.LoadFrom(program).GetTypes().Where(t => typeof(Installer).IsAssignableFrom(t)))
        {
            var run = (RunInstallerAttribute)Attribute.GetCustomAttribute(type, typeof(RunInstallerAttribute));
            if (run == null || !run.RunInstaller) continue;
            var installer = (Installer)Activator.CreateInstance(type);
            installer.Context = new InstallContext(null, parameters);
            if (uninstall)
            {
                IDictionary state;
                using (var stream = File.OpenRead(stateFile)) state = (IDictionary)formatter.Deserialize(stream);
                installer.Uninstall(state);
                if (File.Exists(stateFile)) File.Delete(stateFile);
            }
            else
            {
                IDictionary state = new Hashtable();
                installer.Install(state);
                using (var stream = File.Create(stateFile)) formatter.Serialize(stream, state);
            }
            Console.WriteLine((uninstall ? "Uninstalled: " : "Installed: ") + type.FullName);
        }
        return 0;
    }
}
