''' <summary>
''' The base of the suite's installer classes. The web manager names it (an alias) and calls none
''' of its members, so it adds nothing to the framework's Installer.
''' </summary>
Public Class clsInstallBase
    Inherits System.Configuration.Install.Installer
End Class
