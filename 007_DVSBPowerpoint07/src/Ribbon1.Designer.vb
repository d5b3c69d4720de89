<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RibbonCtrl
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RibbonCtrl))
        Me.tabZenriMex = Me.Factory.CreateRibbonTab
        Me.grpCurrentFile = Me.Factory.CreateRibbonGroup
        Me.btnSave = Me.Factory.CreateRibbonButton
        Me.btnCheckin = Me.Factory.CreateRibbonButton
        Me.btnUndochkout = Me.Factory.CreateRibbonButton
        Me.grpNewFile = Me.Factory.CreateRibbonGroup
        Me.btnSaveasNew = Me.Factory.CreateRibbonButton
        Me.btnCheckout = Me.Factory.CreateRibbonButton
        Me.btnView = Me.Factory.CreateRibbonButton
        Me.tabZenriMex.SuspendLayout()
        Me.grpCurrentFile.SuspendLayout()
        Me.grpNewFile.SuspendLayout()
        '
        'tabZenriMex
        '
        Me.tabZenriMex.Groups.Add(Me.grpCurrentFile)
        Me.tabZenriMex.Groups.Add(Me.grpNewFile)
        resources.ApplyResources(Me.tabZenriMex, "tabZenriMex")
        Me.tabZenriMex.Name = "tabZenriMex"
        '
        'grpCurrentFile
        '
        Me.grpCurrentFile.Items.Add(Me.btnSave)
        Me.grpCurrentFile.Items.Add(Me.btnCheckin)
        Me.grpCurrentFile.Items.Add(Me.btnUndochkout)
        resources.ApplyResources(Me.grpCurrentFile, "grpCurrentFile")
        Me.grpCurrentFile.Name = "grpCurrentFile"
        '
        'btnSave
        '
        Me.btnSave.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowImage = True
        '
        'btnCheckin
        '
        Me.btnCheckin.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnCheckin, "btnCheckin")
        Me.btnCheckin.Name = "btnCheckin"
        Me.btnCheckin.ShowImage = True
        '
        'btnUndochkout
        '
        Me.btnUndochkout.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnUndochkout, "btnUndochkout")
        Me.btnUndochkout.Name = "btnUndochkout"
        Me.btnUndochkout.ShowImage = True
        '
        'grpNewFile
        '
        Me.grpNewFile.Items.Add(Me.btnSaveasNew)
        Me.grpNewFile.Items.Add(Me.btnCheckout)
        Me.grpNewFile.Items.Add(Me.btnView)
        resources.ApplyResources(Me.grpNewFile, "grpNewFile")
        Me.grpNewFile.Name = "grpNewFile"
        '
        'btnSaveasNew
        '
        Me.btnSaveasNew.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnSaveasNew, "btnSaveasNew")
        Me.btnSaveasNew.Name = "btnSaveasNew"
        Me.btnSaveasNew.ShowImage = True
        '
        'btnCheckout
        '
        Me.btnCheckout.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCheckout.Image = My.Resources.Resources.Check_Out
        resources.ApplyResources(Me.btnCheckout, "btnCheckout")
        Me.btnCheckout.Name = "btnCheckout"
        Me.btnCheckout.ShowImage = True
        '
        'btnView
        '
        Me.btnView.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnView, "btnView")
        Me.btnView.Name = "btnView"
        Me.btnView.ShowImage = True
        '
        'RibbonCtrl
        '
        Me.Name = "RibbonCtrl"
        Me.RibbonType = "Microsoft.PowerPoint.Presentation"
        Me.Tabs.Add(Me.tabZenriMex)
        resources.ApplyResources(Me, "$this")
        Me.tabZenriMex.ResumeLayout(False)
        Me.tabZenriMex.PerformLayout()
        Me.grpCurrentFile.ResumeLayout(False)
        Me.grpCurrentFile.PerformLayout()
        Me.grpNewFile.ResumeLayout(False)
        Me.grpNewFile.PerformLayout()

    End Sub

    Friend WithEvents tabZenriMex As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grpCurrentFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSave As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckin As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnUndochkout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpNewFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSaveasNew As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnView As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

<System.Diagnostics.DebuggerNonUserCode(), _
 System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RibbonCtrl() As DVSBPowerpoint07.RibbonCtrl
        Get
            Return Me.GetRibbon(Of DVSBPowerpoint07.RibbonCtrl)()
        End Get
    End Property
End Class
