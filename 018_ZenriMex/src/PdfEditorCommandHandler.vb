' Two callbacks for the PDFXEdit UI layer live here. PdfEditorCommandHandler answers the command
' host's queries. It creates no custom controls or submenus and reports a state for command 2973
' only. On notification code 1 it runs a method on frmobjpdfeditor, chosen by comparing the
' command's title with resource strings and fixed English titles. EnumPropSheetsPagesCallback
' collects the enumerated property sheet page IDs into a public list, which the caller reads
' afterwards.
#Region "Imports"

Imports PDFXEdit

#End Region

Class PdfEditorCommandHandler
    Implements PDFXEdit.IUIX_CmdHandler

#Region "Public methods"
    Public Sub New()

    End Sub
#End Region

#Region "IUIX_CmdHandler"
    Public Sub OnCreateNewCtl(ByVal pCmd As PDFXEdit.IUIX_Cmd, ByVal pParent As PDFXEdit.IUIX_CmdBar, ByRef pCtl As PDFXEdit.IUIX_Obj) Implements PDFXEdit.IUIX_CmdHandler.OnCreateNewCtl
        ' Returns no control for any command.
        pCtl = Nothing
    End Sub

    Public Sub OnGetCtlSizes(ByVal pItem As PDFXEdit.IUIX_CmdItem, ByRef nSize As PDFXEdit.tagSIZE, ByRef nMinSize As PDFXEdit.tagSIZE, ByRef nMaxSize As PDFXEdit.tagSIZE) Implements PDFXEdit.IUIX_CmdHandler.OnGetCtlSizes

    End Sub

    Public Sub OnGetItemState(ByVal pCmd As PDFXEdit.IUIX_Cmd, ByVal pItem As PDFXEdit.IUIX_CmdItem, ByVal pOwner As PDFXEdit.IUIX_Obj, ByRef nState As Integer) Implements PDFXEdit.IUIX_CmdHandler.OnGetItemState
        ' -1 stays the result for every command other than 2973, and also when pCmd or pItem is
        ' Nothing.
        nState = -1

        If pCmd IsNot Nothing AndAlso pItem IsNot Nothing Then
            Select Case pCmd.ID
                ' case on the command
                ' set the state by using combinations of STATE_NORMAL, STATE_CHECKED, STATE_DISABLED

                Case 2973

                    ' 0 sets none of the flags named above.
                    nState = 0
            End Select
        End If
    End Sub

    Public Sub OnGetItemSubMenu(ByVal pItem As PDFXEdit.IUIX_CmdItem, ByRef pSubMenu As PDFXEdit.IUIX_CmdMenu) Implements PDFXEdit.IUIX_CmdHandler.OnGetItemSubMenu
        ' No item gets a submenu.
        pSubMenu = Nothing
    End Sub

    Public Sub OnNotify(ByVal nCode As Integer, ByVal pCmd As PDFXEdit.IUIX_Cmd, ByVal pItem As PDFXEdit.IUIX_CmdItem, ByVal pOwner As PDFXEdit.IUIX_Obj, ByVal nNotifyData As UInteger) Implements PDFXEdit.IUIX_CmdHandler.OnNotify
        If pCmd IsNot Nothing Then
            ' Branches are tested in order and only the first equal title runs. Any other code or
            ' unmatched title does nothing. And evaluates both sides, so Title is read even when
            ' nCode is not 1.
            If nCode = 1 And pCmd.Title = My.Resources.app_checkin1 Then
                frmobjpdfeditor.Checkin(False)
            ElseIf nCode = 1 And pCmd.Title = My.Resources.pdfeditor_SavebuttonCap Then
                frmobjpdfeditor.savenewdoc(False)
            ElseIf nCode = 1 And pCmd.Title = My.Resources.frmAudit_Events_Items22 Then 'UndoCheckout
                ' UndoCheckout gets True, while Checkin and savenewdoc get False.
                frmobjpdfeditor.UndoCheckout(True)
            ElseIf nCode = 1 And pCmd.Title = My.Resources.PDFEditor_DocProfile Then
                frmobjpdfeditor.ShowProfile()
            ElseIf nCode = 1 And pCmd.Title = My.Resources.clsGrid_WFCap_DocNote Then
                frmobjpdfeditor.Shownotes()
            ElseIf nCode = 1 And pCmd.Title = My.Resources.PDFEditor_DocDesc Then
                frmobjpdfeditor.Showdesc()
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Editor_SaveCopyToMelranex_Title Then
                frmobjpdfeditor.SaveAs_SaveToMelranex()
            ElseIf nCode = 1 And pCmd.Title = "Convert to Word" Then
                frmobjpdfeditor.ConvertToWord()
            ElseIf nCode = 1 And pCmd.Title = "Convert to Excel" Then
                frmobjpdfeditor.ConvertToExcel()
            ElseIf nCode = 1 And pCmd.Title = "Convert to Powerpoint" Then
                frmobjpdfeditor.ConvertToPpt()
            ElseIf nCode = 1 And pCmd.Title = "OCR Document" Then
                frmobjpdfeditor.OCRDocument()
            ElseIf nCode = 1 And pCmd.Title = "Save As" Then
                frmobjpdfeditor.SaveAsNew_To_Melranex()
            End If
        End If
    End Sub

    Public Sub OnDrawItemIcon(ByVal pRC As PDFXEdit.IUIX_RenderContext, ByVal pItem As PDFXEdit.IUIX_CmdItem, ByRef stIconRect As PDFXEdit.tagRECT, ByRef stClip As PDFXEdit.tagRECT) Implements PDFXEdit.IUIX_CmdHandler.OnDrawItemIcon

    End Sub
#End Region
End Class

''' <summary>
''' The list is never cleared, so reusing one instance adds the IDs of each enumeration to those
''' already held.
''' </summary>
Class EnumPropSheetsPagesCallback
    Implements PDFXEdit.IUIX_EnumPropSheetPagesCallback

#Region "Public methods"

    Public m_aIDs As New System.Collections.Generic.List(Of String)

#End Region

#Region "IUIX_EnumPropSheetPagesCallback"

    Public Sub New()
    End Sub

    Public Sub OnPropSheetPage(ByVal pHost As PDFXEdit.IUIX_PropSheets, ByVal sParentID As String, ByVal sPageID As String) Implements PDFXEdit.IUIX_EnumPropSheetPagesCallback.OnPropSheetPage
        ' pHost and sParentID are ignored. Only the page ID is kept, and duplicates are kept too.
        m_aIDs.Add(sPageID)
    End Sub

#End Region

End Class
