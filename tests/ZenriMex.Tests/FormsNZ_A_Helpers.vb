Imports System.Windows.Forms

' Helpers of the FormsNZ_A_ tests.
Friend Module FormsNZAHelpers
    ''' <summary>Picks a file in an open-file dialog (Mono's dialog form) the way a user types its name and presses Open.</summary>
    Friend Sub PickFile(ByVal f As Form, ByVal strFile As String)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dlg As Object = f.GetType.GetField("owner", flags).GetValue(f)
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strFile
        DirectCast(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
    End Sub
End Module
