// After each test, the machine-wide settings under HKLM\Software\Melranex (Mono's machine registry) are put back as
// they were before the test: the runner makes this attribute for each test just before it makes the test's class, so
// what the test, its class or the programs it drives wrote there (servers, databases, backup folders, paths) does not
// stay behind for the user or the next test.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Microsoft.Win32;

[assembly: MachineSettingsPutBackAfterEachTest]

[AttributeUsage(AttributeTargets.Assembly)]
internal sealed class MachineSettingsPutBackAfterEachTest : Xunit.Sdk.BeforeAfterTestAttribute
{
    private const string Root = @"Software\Melranex";
    private readonly List<Tuple<string, string, object, RegistryValueKind>> saved = Read(Root, new List<Tuple<string, string, object, RegistryValueKind>>());
    private readonly string[] software = Registry.LocalMachine.GetSubKeyNames();

    // Each key (name null) and each value under the root, in order; nothing when the root is missing.
    private static List<Tuple<string, string, object, RegistryValueKind>> Read(string path, List<Tuple<string, string, object, RegistryValueKind>> all)
    {
        using (RegistryKey key = Registry.LocalMachine.OpenSubKey(path))
        {
            if (key == null) return all;
            all.Add(Tuple.Create(path, (string)null, (object)null, RegistryValueKind.Unknown));
            foreach (string name in key.GetValueNames().OrderBy(n => n, StringComparer.Ordinal))
                all.Add(Tuple.Create(path, name, key.GetValue(name, null, RegistryValueOptions.DoNotExpandEnvironmentNames), key.GetValueKind(name)));
            foreach (string sub in key.GetSubKeyNames().OrderBy(n => n, StringComparer.Ordinal))
                Read(path + "\\" + sub, all);
        }
        return all;
    }

    private static string Text(List<Tuple<string, string, object, RegistryValueKind>> all)
    {
        return string.Join("\n", all.Select(v => v.Item1 + "|" + v.Item2 + "|" + v.Item4 + "|" + (v.Item3 is Array ? string.Join(",", ((Array)v.Item3).Cast<object>()) : v.Item3)));
    }

    public override void After(MethodInfo methodUnderTest)
    {
        if (Text(Read(Root, new List<Tuple<string, string, object, RegistryValueKind>>())) == Text(saved)) return;
        Registry.LocalMachine.DeleteSubKeyTree(Root, false);
        foreach (var v in saved)
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(v.Item1))
                if (v.Item2 != null) key.SetValue(v.Item2, v.Item3, v.Item4);
        // the Software key, too, when the test made it and nothing else is in it
        using (RegistryKey key = Registry.LocalMachine.OpenSubKey("Software"))
            if (!software.Contains("Software", StringComparer.OrdinalIgnoreCase) && key != null && key.SubKeyCount + key.ValueCount == 0)
                Registry.LocalMachine.DeleteSubKey("Software");
    }
}
