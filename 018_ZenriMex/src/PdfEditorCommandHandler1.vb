' Implements the PDFXEdit IUIX_CmdHandler callbacks for commands attached to this handler. Clicks
' arrive in OnNotify, which matches the command title against resource strings and one literal,
' then calls the matching method on frmobjpdfviewer. OnGetItemState forces state 0 for command ID
' 2973, OnGetItemSubMenu passes each item's own submenu through, and the custom-control callbacks
' do nothing.
Option Explicit On
Option Strict On

Imports PDFXEdit

Class PdfEditorCommandHandler1
    Implements IUIX_CmdHandler

    ' Create a custom control instance (currently not implemented)
    Public Sub OnCreateNewCtl(ByVal pCmd As IUIX_Cmd, ByVal pParent As IUIX_CmdBar, ByRef pCtl As IUIX_Obj) Implements IUIX_CmdHandler.OnCreateNewCtl
        ' Leaving pCtl as Nothing means no custom control is supplied for any command.
        pCtl = Nothing
    End Sub

    ' Get size for custom controls in the toolbar (currently not implemented)
    Public Sub OnGetCtlSizes(ByVal pItem As IUIX_CmdItem, ByRef nSize As tagSIZE, ByRef nMinSize As tagSIZE, ByRef nMaxSize As tagSIZE) Implements IUIX_CmdHandler.OnGetCtlSizes
    End Sub

    ' Get the item state
    Public Sub OnGetItemState(ByVal pCmd As IUIX_Cmd, ByVal pItem As IUIX_CmdItem, ByVal pOwner As IUIX_Obj, ByRef nState As Integer) Implements IUIX_CmdHandler.OnGetItemState
        ' Only command 2973 gets a state here; for every other command nState keeps whatever value
        ' the caller passed in.
        If (pCmd Is Nothing) = False AndAlso (pItem Is Nothing) = False Then
            Select Case pCmd.ID
                Case 2973
                    nState = 0
            End Select
        End If
    End Sub

    ' Get the item sub menu
    Public Sub OnGetItemSubMenu(ByVal pItem As IUIX_CmdItem, ByRef pSubMenu As IUIX_CmdMenu) Implements IUIX_CmdHandler.OnGetItemSubMenu
        ' The item's own submenu is returned unchanged, so no menu contents are built here.
        pSubMenu = pItem.SubMenu
    End Sub

    ' Respond to notifications
    Public Sub OnNotify(ByVal nCode As Integer, ByVal pCmd As IUIX_Cmd, ByVal pItem As IUIX_CmdItem, ByVal pOwner As IUIX_Obj, ByVal nNotifyData As UInteger) Implements IUIX_CmdHandler.OnNotify
        If (pCmd Is Nothing) = False Then
            ' Dispatch is by title text, so a changed resource string stops that command from
            ' acting. The first matching branch wins, and because And does not short-circuit, the
            ' title is read even when nCode is not 1.
            If nCode = 1 And pCmd.Title = My.Resources.PDFviewer_SaveAs Then
                frmobjpdfviewer.SaveAS_Local()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.PDFEditor_DocProfile Then
                frmobjpdfviewer.ShowProfile()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.clsGrid_WFCap_DocNote Then
                frmobjpdfviewer.Shownotes()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.PDFEditor_DocDesc Then
                frmobjpdfviewer.Showdesc()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Thumbnail_Text Then
                frmobjpdfviewer.ShowThumb()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Viewer_Signatures Then
                frmobjpdfviewer.ShowSign()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Viewer_EditDV Then
                frmobjpdfviewer.EditDV()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = "Find.." Then
                frmobjpdfviewer.showfind()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Viewer_SaveCopyToLocalComputer Then
                frmobjpdfviewer.SaveAS_Local()
                Exit Sub
            ElseIf nCode = 1 And pCmd.Title = My.Resources.Viewer_SaveCopyToMelranex Then
                frmobjpdfviewer.SaveAs_SaveToMelranex()
                Exit Sub
            End If
        End If
    End Sub

    ' Draw icons for custom controls in the toolbar (currently not implemented)
    Public Sub OnDrawItemIcon(ByVal pRC As IUIX_RenderContext, ByVal pItem As IUIX_CmdItem, ByRef stIconRect As tagRECT, ByRef stClip As tagRECT) Implements IUIX_CmdHandler.OnDrawItemIcon
    End Sub

End Class
