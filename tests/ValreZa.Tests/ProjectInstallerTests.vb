Imports System.ComponentModel
Imports System.ServiceProcess
Imports Xunit

Public Class ProjectInstallerTests
    <Fact>
    Public Sub InstallerToolFindsTheServiceSettings()
        Dim attr = CType(Attribute.GetCustomAttribute(GetType(Global.ValreZa.ProjectInstaller), GetType(RunInstallerAttribute)), RunInstallerAttribute)
        Assert.True(attr.RunInstaller)
        Dim installer As New Global.ValreZa.ProjectInstaller()
        Dim process = installer.Installers.OfType(Of ServiceProcessInstaller)().Single()
        Dim service = installer.Installers.OfType(Of ServiceInstaller)().Single()
        Assert.Equal(ServiceAccount.LocalSystem, process.Account)
        Assert.Equal("ValreZa", service.ServiceName)
        Assert.Equal("ValreZa", service.DisplayName)
        Assert.Equal(ServiceStartMode.Automatic, service.StartType)
    End Sub
End Class
