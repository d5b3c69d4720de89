' Builds an Excel workbook ribbon tab with two groups of large image buttons and passes each
' button click to a matching method on Globals.ThisAddIn. The constructors create the ribbon
' through the add-in's ribbon factory, and InitializeComponent then builds the tab, groups and
' buttons and applies localized resources to them. Each click handler wraps its add-in call in
' Try/Catch, writes the exception text with WriteLog, and shows it in a message box only when
' show_error is set. ThisRibbonCollection gives typed access to the RibbonCtrl instance.
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports DVCommon

Public Class RibbonCtrl
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's parameterless constructor, so every control exists before
        ' the ribbon is added to the container.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (Not (container) Is Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The factory must reach the base class before InitializeComponent runs, because every
        ' tab, group and button is created through Me.Factory.
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components container
        ' throws.
        Try
            If (disposing AndAlso (Not (components) Is Nothing)) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer.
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
        Me.btnSave.Image = My.Resources.Resources.SaveToDV
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowImage = True
        '
        'btnCheckin
        '
        Me.btnCheckin.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnCheckin, "btnCheckin")
        Me.btnCheckin.Image = My.Resources.Resources.Check_In
        Me.btnCheckin.Name = "btnCheckin"
        Me.btnCheckin.ShowImage = True
        '
        'btnUndochkout
        '
        Me.btnUndochkout.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        resources.ApplyResources(Me.btnUndochkout, "btnUndochkout")
        Me.btnUndochkout.Image = My.Resources.Resources.Undo_Check_out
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
        Me.btnSaveasNew.Image = My.Resources.Resources.Save_as_New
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
        Me.btnView.Image = My.Resources.Resources.View
        resources.ApplyResources(Me.btnView, "btnView")
        Me.btnView.Name = "btnView"
        Me.btnView.ShowImage = True
        '
        'RibbonCtrl
        '
        Me.Name = "RibbonCtrl"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.tabZenriMex)
        resources.ApplyResources(Me, "$this")
        Me.tabZenriMex.ResumeLayout(False)
        Me.tabZenriMex.PerformLayout()
        Me.grpCurrentFile.ResumeLayout(False)
        Me.grpCurrentFile.PerformLayout()
        Me.grpNewFile.ResumeLayout(False)
        Me.grpNewFile.PerformLayout()

    End Sub

    ''' <summary>
    ''' These fields are declared WithEvents so the Handles clauses on the click handlers below can
    ''' bind to them.
    ''' </summary>
    Friend WithEvents tabZenriMex As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grpCurrentFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSave As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckin As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnUndochkout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpNewFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSaveasNew As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnView As Microsoft.Office.Tools.Ribbon.RibbonButton

    ''' <summary>
    ''' Exceptions from the add-in call are caught here and do not propagate to the ribbon host; the
    ''' other handlers follow the same pattern.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSave.Click
        Try
            Globals.ThisAddIn.SavetoDocsvault("SV")
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub

    Private Sub btnCheckin_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckin.Click
        Try
            ' The shared flag is set before CheckInFile(True) is called, so code run during the
            ' check-in can see that the request came from this button. This handler does not reset
            ' it.
            IsCheckinClick = True
            Globals.ThisAddIn.CheckInFile(True)
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub

    Private Sub btnUndochkout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnUndochkout.Click
        Try
            Globals.ThisAddIn.UndoCheckoutFile()
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub

    Private Sub btnSaveasNew_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSaveasNew.Click
        Try
            Globals.ThisAddIn.SaveasNewFile()
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub

    Private Sub btnCheckout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckout.Click
        Try
            Globals.ThisAddIn.CheckOutToEdit()
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnView.Click
        Try
            Globals.ThisAddIn.ViewFile()
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error Then MsgBox(excp.ToString)
        End Try
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
 System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonCollectionBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RibbonCtrl() As RibbonCtrl
        Get
            ' GetRibbon(Of RibbonCtrl) returns the RibbonCtrl instance that the base collection
            ' holds for this add-in.
            Return Me.GetRibbon(Of RibbonCtrl)()
        End Get
    End Property

    ''' <summary>
    ''' The factory is passed straight to RibbonCollectionBase, which uses it for the ribbons it
    ''' manages.
    ''' </summary>
    Friend Sub New(ByVal factory As Microsoft.Office.Tools.Ribbon.RibbonFactory)
        MyBase.New(factory)
    End Sub
End Class
