' Declares the controls, editors and working state of a DevExpress XtraForm, imports three Win32
' functions for creating and freeing icon and GDI handles, and defines how the form releases its
' resources. The designer-assigned fields marked WithEvents can carry handlers through Handles
' clauses. The private flags, tables and lists hold state that the form's other members share.
' Dispose(Boolean) frees the form's own components, viewers, lookups and data objects before
' handing off to the base XtraForm, and the parameterless Dispose runs that path with disposing
' True and then suppresses finalization.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.Data.UI
Imports DevExpress.Utils
Imports MelraNexBL
Imports DevExpress.XtraTreeList
Imports DevExpress.Pdf
Imports Microsoft.Office.Interop
Imports DvOldprop
Imports MelranexApp
Imports System.Threading
Imports GdPicture10

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Menu items, editors, viewers and dock panels are assigned by the designer; declaring them
    ''' WithEvents lets event handlers attach to them through Handles clauses.
    ''' </summary>
    Friend WithEvents popRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRemove As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdPath As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblPath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PopupOCRLang As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnOCR As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' These two spelling-option objects are declared without WithEvents, so no Handles clause can
    ''' bind to their events.
    ''' </summary>
    Friend optionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling
    Friend optionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling
    Friend WithEvents DvDocViewer1 As dvDocViewer.dvDocViewer
    Friend WithEvents pnlDocPrev As System.Windows.Forms.Panel
    Friend WithEvents splitLeft As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents Panel1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents lblWF As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupWF As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents txtNotes As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFilename As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rdgFiling As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlmiddle As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblfilingmode As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlbottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents DvPDFViewer1 As DVDevPDFViewer.PDFViewer
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dcPanelPreview As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents btnPreview As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents DvFilenameTemplate1 As dvFilenameTemplate.dvFilenameTemplate
    Friend WithEvents DvFilenameTemplateListing1 As dvFilenameTemplateListing.dvFilenameTemplateListing
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSplitPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnRightDropDown As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents popupOptions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popNewVersion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlAI As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents popCopyProfile As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' The form's working state follows. The Public fields, such as intFolderPathLength, blnFromWF,
    ''' arrImpFilesFolders, dsTree, blnEmail, strfileIdPath, blnNoDuplicateCheck and strFileId, can
    ''' be read or set by code outside the form. The Private ones are shared only among the form's
    ''' own members.
    ''' </summary>
    Private ShowPanel As DisplayPnl
    Public intFolderPathLength As Short
    Public blnFromWF As Boolean
    Private intFileCount As Integer
    Private intFolderCount As Integer
    Private focusedcontrol As Object
    Private blnZoneOCR As Boolean
    Private erasersize As Single
    Private ocrtext As String
    Private isFileEncrypted As Boolean
    Private strProfID As String
    Private arrFileFolder As System.Collections.ArrayList
    Friend strFolderHeader As String
    Private strFullParentIDPath As String
    Private blnOpenDialog As Boolean
    Private blnOCRFolder As Boolean
    ''' <summary>
    ''' lkpProperty and lkpEdit can still be Nothing when the form is disposed, so Dispose checks
    ''' each before releasing it.
    ''' </summary>
    Private WithEvents lkpProperty As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents lkpEdit As DevExpress.XtraEditors.LookUpEdit
    Public arrImpFilesFolders As System.Collections.ArrayList
    Private blnAddinsProfile As Boolean
    Friend WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Private WithEvents repbtn_Add_Sim As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Dispose calls oGdPictureImaging.Dispose without a Nothing check, so this object must be
    ''' assigned before the form is disposed with disposing True. The same applies to dsTree,
    ''' rpilookupedit, repbtn_Add_Sim and DvDocViewer1.
    ''' </summary>
    Private oGdPictureImaging As GdPicture10.GdPictureImaging
    Private m_main_Img As Integer
    Private strSecID As String
    Public dsTree As System.Data.DataSet
    Private oldVal As String
    Private sectionID As String
    Private blnSection As Boolean
    Private impFrom As ImportFrom
    Public blnEmail As Boolean
    Private strAddinsMsg As String
    Public strfileIdPath As String()
    Private WithEvents openDLGSMB As OpenVault.frmOpenvault
    Private strSectionIn As String
    Private crntcursor As System.Windows.Forms.Cursor
    Private ifocusrowhandle As Integer
    Private dtTree1 As System.Data.DataTable
    Private dtTreeDiff As System.Data.DataTable
    Private blnpropvalchngd As Boolean
    Private blnprofchngd As Boolean
    Private blndescchngd As Boolean
    Private blnsectionchngd As Boolean
    Private blnDoNotFireProfileChng As Boolean
    Private blnNameUpdated As Boolean
    Private blndynamicloc As Boolean
    Private WinModeOpened As WinMode
    Private blnfireTrvAddCellValueChangeEvent As Boolean
    Private docPrvWidth As Integer
    Private dtAiDataExtracted As System.Data.DataTable
    Private Tracelog As Boolean
    Private cts As System.Threading.CancellationTokenSource
    Private dsFile2 As System.Data.DataSet
    Private arrdsfile As System.Collections.ArrayList
    Private dsfilecntr As Integer
    Public blnNoDuplicateCheck As Boolean
    Public strFileId As String
    Private _ImportFromNewDocument As Boolean
    Private _LastImportFileID As String
    Private _LastImportFileName As String
    Private popupMenu1 As DevExpress.XtraBars.PopupMenu
    Private hasNewFileRights As Boolean

    ''' <summary>
    ''' CreateIconIndirect takes a pointer to a Win32 ICONINFO structure and returns an icon handle,
    ''' or zero on failure. A handle it returns stays allocated until it is passed to DestroyIcon.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="CreateIconIndirect")>
    Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="DestroyIcon", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' DeleteObject frees a GDI object such as a bitmap handle. It returns False if the handle is
    ''' invalid or the object is still selected into a device context.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll", EntryPoint:="DeleteObject")>
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The form's own members are released only when disposing is True. The base class is
    ''' disposed on every call, whatever the flag.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components collects designer-created components that are not controls. It stays Nothing
        ' when the designer added none, which is why it is tested first.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        If disposing Then

        ' Assigning Nothing to value-type fields resets them to their defaults, so the Short and
        ' Integer fields become 0 and blnFromWF becomes False. Assigning Nothing to reference
        ' fields only drops the form's reference to the object.
        intFolderPathLength = Nothing
        blnFromWF = Nothing
        intFileCount = Nothing
        intFolderCount = Nothing
        focusedcontrol = Nothing
        arrFileFolder = Nothing
        ' DvDocViewer1 is disposed explicitly here, before the base class releases the form's
        ' child controls.
        DvDocViewer1.Dispose()
        If Not lkpProperty Is Nothing Then lkpProperty.Dispose()
        If Not lkpEdit Is Nothing Then lkpEdit.Dispose()
        arrImpFilesFolders = Nothing
        rpilookupedit.Dispose()
        repbtn_Add_Sim.Dispose()
        oGdPictureImaging.Dispose()
        dsTree.Dispose()
        ' impFrom is an enum value, so it is set back to ImportFrom.General rather than released.
        impFrom = ImportFrom.General
        If Not openDLGSMB Is Nothing Then openDLGSMB.Dispose()

        ' dtTree1 is disposed only if it was assigned; the guard avoids a NullReferenceException
        ' when it was never set.
        If Not dtTree1 Is Nothing Then
            dtTree1.Dispose()
        End If
        End If
        ' The base Dispose runs after the form's own cleanup, so every step above still works with
        ' live controls.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The parameterless Dispose goes through the same path as an explicit Dispose(True).
    ''' GC.SuppressFinalize then tells the runtime not to call this instance's finalizer, because
    ''' its resources have already been released.
    ''' </summary>
    Public Overloads Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
