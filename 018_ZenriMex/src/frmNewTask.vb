' Declares the controls and working state of a DevExpress form. The controls are Friend WithEvents
' fields, so a handler elsewhere in the class can attach to them with a Handles clause. The plain
' fields below them carry state between that class's methods. Dispose releases the designer's
' component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit dispose, not during finalization, and only
        ' if it was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's own handle and child controls are
        ' released even when there is no container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents makes any Handles clause rebind automatically whenever one of these fields is
    ''' assigned a new control.
    ''' </summary>
    Friend WithEvents chkMarkDonePersonal As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlTask As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlButton As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlNotes As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAlloc As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlRecc As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlReminaderMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdNotes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvNotes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents btnRemove As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents grpNextAction As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkForwardTo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMarkDone As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtForwardedNote As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmbForwardUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnAddnotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pictNotesExpand As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents miSignDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miUndoCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miOpenLocation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents imgflagVgd As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox

    ''' <summary>
    ''' None of these fields is initialised here, so Booleans start False, Strings start Nothing and
    ''' Chars start as Chr(0) until other code sets them.
    ''' </summary>
    Private strTaskType As String
    Private blnNewTask As Boolean
    Private strTaskId As String
    Private strUserOROwnerName As String
    Private blnFormLoad As Boolean


    Private _blnScheduler As Boolean

    Private chStatus As Char
    Private fromTaskReminder As Boolean
    ''' <summary>
    ''' The DataTable, DataSet, ArrayList and Collection fields hold no object until they are
    ''' assigned, so members must not be called on them before that.
    ''' </summary>
    Private dt As DataTable
    Private dtDoc As DataTable
    Private blnDueDateChanged As Boolean
    Private blnReminderChanged As Boolean
    Private dr As DataRow
    Private dsetTask As DataSet
    Private TaskMember As ArrayList
    Private TaskMemberId As Collection
    Private MemberName As ArrayList
    Private userid As ArrayList
    Private username As ArrayList
    ''' <summary>
    ''' A Dim at class level declares a Private field, so these behave exactly like the Private
    ''' fields above.
    ''' </summary>
    Dim i As Integer
    Dim chUserNoteFlag, chOwnerNoteFlag As Char
    Dim chNewTaskFlag As Char

    ''' <summary>
    ''' Point is a structure, so this field starts at (0, 0) rather than Nothing.
    ''' </summary>
    Dim HitPoint As Point
    Dim iconCounter As Integer

    Private EventAddDocList As ArrayList
    Private EventRemoveDocList As ArrayList
    Private DocumentsId As String
    Private startval As Date
End Class
