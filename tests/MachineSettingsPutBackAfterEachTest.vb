' After each test, the machine-wide settings under HKLM\Software\Melranex (Mono's machine registry) are put back as
' they were before the test: the runner makes this attribute for each test just before it makes the test's class, so
' what the test, its class or the programs it drives wrote there (servers, databases, backup folders, paths) does not
' stay behind for the user or the next test.
Imports Microsoft.Win32

<Assembly: MachineSettingsPutBackAfterEachTest>

<AttributeUsage(AttributeTargets.Assembly)>
Friend NotInheritable Class MachineSettingsPutBackAfterEachTest
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Private Const Root As String = "Software\Melranex"
    Private ReadOnly saved As List(Of Tuple(Of String, String, Object, RegistryValueKind)) = Read(Root, New List(Of Tuple(Of String, String, Object, RegistryValueKind)))
    Private ReadOnly software As String() = Registry.LocalMachine.GetSubKeyNames()

    ' Each key (name Nothing) and each value under the root, in order; nothing when the root is missing.
    Private Shared Function Read(ByVal path As String, ByVal all As List(Of Tuple(Of String, String, Object, RegistryValueKind))) As List(Of Tuple(Of String, String, Object, RegistryValueKind))
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(path)
            If key Is Nothing Then Return all
            all.Add(Tuple.Create(path, CStr(Nothing), CObj(Nothing), RegistryValueKind.Unknown))
            For Each name As String In key.GetValueNames().OrderBy(Function(n) n, StringComparer.Ordinal)
                all.Add(Tuple.Create(path, name, key.GetValue(name, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames), key.GetValueKind(name)))
            Next
            For Each subName As String In key.GetSubKeyNames().OrderBy(Function(n) n, StringComparer.Ordinal)
                Read(path & "\" & subName, all)
            Next
        End Using
        Return all
    End Function

    Private Shared Function Text(ByVal all As List(Of Tuple(Of String, String, Object, RegistryValueKind))) As String
        Return String.Join(vbLf, all.Select(Function(v) v.Item1 & "|" & v.Item2 & "|" & v.Item4.ToString() & "|" &
                                                If(TypeOf v.Item3 Is Array, String.Join(",", CType(v.Item3, Array).Cast(Of Object)()), Convert.ToString(v.Item3))))
    End Function

    Public Overrides Sub After(methodUnderTest As Reflection.MethodInfo)
        If Text(Read(Root, New List(Of Tuple(Of String, String, Object, RegistryValueKind)))) = Text(saved) Then Return
        Registry.LocalMachine.DeleteSubKeyTree(Root, False)
        For Each v In saved
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(v.Item1)
                If v.Item2 IsNot Nothing Then key.SetValue(v.Item2, v.Item3, v.Item4)
            End Using
        Next
        ' the Software key, too, when the test made it and nothing else is in it
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software")
            If Not software.Contains("Software", StringComparer.OrdinalIgnoreCase) AndAlso key IsNot Nothing AndAlso key.SubKeyCount + key.ValueCount = 0 Then
                Registry.LocalMachine.DeleteSubKey("Software")
            End If
        End Using
    End Sub
End Class
