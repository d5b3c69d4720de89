' Designer-generated part of a DevExpress form that declares its toolbar items, attachment and
' date controls, spell checker and workflow state fields, and disposes the designer's component
' container when the form is disposed.
Imports DevExpress.XtraSpellChecker

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, because finalizer-time calls must
        ' not touch managed objects, and it can be Nothing when no container-held components
        ' exist.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form still releases its own resources even when there is no
        ' container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets other parts of the class attach handlers to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents miSignDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents dvAttachNextParticipants As dvAttachment.dvAttachment
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNextStepParticipant As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkTakeOwnership As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ToolTipController3 As DevExpress.Utils.ToolTipController
    Friend WithEvents miFromDV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miFromLC As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupBrowse As DevExpress.XtraBars.PopupMenu
    Friend WithEvents btnAttach As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents miRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents dtDueDt As DevExpress.XtraEditors.DateEdit
    Friend WithEvents miEditInMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker

    ''' <summary>
    ''' These fields have no initializers, so objects and strings start as Nothing and Booleans as
    ''' False until other code assigns them.
    ''' </summary>
    Dim objWFInstance As MelranexBL.MelranexWorkflow.WFInstance
    Dim TransID As String
    Dim WFInstanceID As String
    Dim objWFSteps As MelranexBL.MelranexWorkflow.WFSteps
    Dim objCurInstanceDetails As MelranexBL.MelranexWorkflow.WFinstanceDetails
    Dim blnProcessViewByOther As Boolean
    Dim title As String
    Dim IsManager As Boolean

    Dim strAttachType As String

    Private _nextactionmode As frmWFProcess.NextActionMode

    Private _PasswordRequired As Boolean

    ''' <summary>
    ''' The list starts as Nothing, so it must be created with New or assigned before any Add or
    ''' enumeration.
    ''' </summary>
    Dim wfTrans As List(Of MelranexBL.MelranexWorkflow.WFStepTransitions)
End Class
