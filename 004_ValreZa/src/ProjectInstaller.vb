' Because of the RunInstaller attribute, installation tools use this class to register one Windows
' service. The constructor creates a process installer that runs as LocalSystem and a service
' installer that starts automatically, then adds both to Installers.
Imports System.ComponentModel
Imports System.Configuration.Install

<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    'Installer overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when Dispose is called explicitly, not during finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    Friend WithEvents DocsIndexer As System.ServiceProcess.ServiceProcessInstaller
    Friend WithEvents DocsIndex As System.ServiceProcess.ServiceInstaller

    'Required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DocsIndexer = New System.ServiceProcess.ServiceProcessInstaller
        Me.DocsIndex = New System.ServiceProcess.ServiceInstaller
        '
        'DocsIndexer
        '
        Me.DocsIndexer.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.DocsIndexer.Password = Nothing
        Me.DocsIndexer.Username = Nothing
        '
        'DocsIndex
        '
        Me.DocsIndex.Description = "Recognizes text content in scanned documents. Stopping or disabling this service" & _
                    " will stop the indexing of new files scanned into Melranex and will affect the " & _
                    "search results."
        Me.DocsIndex.DisplayName = "Melranex(sb) OCR Process"
        Me.DocsIndex.ServiceName = "MelranexOCRSB"
        Me.DocsIndex.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.DocsIndexer, Me.DocsIndex})

    End Sub 'InitializeComponent

End Class
