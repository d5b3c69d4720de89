' Shows an Outlook options page whose two check boxes turn registry settings for the current user
' on and off. Each CheckedChanged handler writes its value as soon as the box changes. The Load
' handler reads the same keys back to set the boxes' starting state.
Imports System.Windows.Forms
Imports Microsoft.Win32
Partial Public Class DVSBProppage
    Implements Outlook.PropertyPage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub Apply() Implements Outlook.PropertyPage.Apply

    End Sub

    Public ReadOnly Property Dirty() As Boolean Implements Outlook.PropertyPage.Dirty
        Get

        End Get
    End Property

    Public Sub GetPageInfo(ByRef HelpFile As String, ByRef HelpContext As Integer) Implements Outlook.PropertyPage.GetPageInfo

    End Sub

    Private Sub chkOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutlook.CheckedChanged
        Try

            If chkOutlook.Checked = True Then

                Dim key As RegistryKey
                ' The key is opened writable so SetValue can use it. If the key does not exist,
                ' OpenSubKey returns Nothing, SetValue throws, and the empty Catch leaves the
                ' setting unchanged without any notice.
                key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ZenriMex_Addins.Connect", True)
                ' Passing an Integer stores a DWORD. Office reads 3 as load at startup and 0 (the
                ' Else branch) as not loaded.
                key.SetValue("LoadBehavior", 3)
            Else

                Dim key As RegistryKey
                key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ZenriMex_Addins.Connect", True)
                key.SetValue("LoadBehavior", 0)

            End If


        Catch ex As Exception

        End Try

    End Sub

    Private Sub chkShowOpen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowOpen.CheckedChanged
        Try
            If chkShowOpen.Checked = True Then

                Dim key As RegistryKey
                key = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True)
                ' ShowOpenDV is stored as the string "1" or "0", and Load compares against the
                ' string. A missing key is handled as in chkOutlook_CheckedChanged.
                key.SetValue("ShowOpenDV", "1")
            Else

                Dim key As RegistryKey
                key = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True)
                key.SetValue("ShowOpenDV", "0")

            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub DVSBProppage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each box shows the value it writes: LoadBehavior 3, ShowOpenDV "1" (the add-in asks).
        chkOutlook.Checked = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ZenriMex_Addins.Connect")?.GetValue("LoadBehavior") = 3
        chkShowOpen.Checked = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB")?.GetValue("ShowOpenDV") = "1"
    End Sub
End Class
