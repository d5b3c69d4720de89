Imports System.ComponentModel
Imports System.Configuration.Install

''' <summary>
''' RunInstaller(True) lets InstallUtil find this class and run both installers added in
''' InitializeComponent.
''' </summary>
<System.ComponentModel.RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Sets the LocalSystem account for every service in this process, so no username or password
    ''' is needed.
    ''' </summary>
    Friend WithEvents DocsIndexer As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents DocsIndex As System.ServiceProcess.ServiceInstaller

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DocsIndexer = New System.ServiceProcess.ServiceProcessInstaller()
        Me.DocsIndex = New System.ServiceProcess.ServiceInstaller()
        '
        'DocsIndexer
        '
        Me.DocsIndexer.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.DocsIndexer.Password = Nothing
        Me.DocsIndexer.Username = Nothing
        '
        'DocsIndex
        '
        Me.DocsIndex.DisplayName = "ValreZa"
        Me.DocsIndex.ServiceName = "ValreZa"
        Me.DocsIndex.Description = "Indexes contents and other attributes of files and folders stored in Melranex r" & _
            "epository. Stopping or disabling this service will stop the indexing of new files" & _
            " imported into Melranex and will adversely affect the search results."
        Me.DocsIndex.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.DocsIndexer, Me.DocsIndex})

    End Sub

End Class
