' Sets up the explorer grid view once its columns exist. It hides internal and ID columns, sets
' localized captions from resources, attaches a picture editor to the THUMBNAIL column, and makes
' the main form's thumbnail toggle button match whether thumbnails are shown. Which columns stay
' visible depends on the DVLC mode string and on strUserId. Columns are looked up by name, so the
' grid must hold every named column; if a lookup fails, the error goes to the Catch and the
' remaining settings are skipped.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DVCommon

Partial Public Class clsGrid

    Implements IDisposable

#Region "Declarations"
#End Region
#Region "Functions"
    'To do any setting/alignment for the grid column in the explorer grid

    Private Sub hideGridColumns(ByVal DVLC As String)
        Try
            ' Added code on 1/10/2010 for thumbnail zoom operation
            Dim dvImage As New RepositoryItemPictureEdit
            ' VERSION and OUT BY stay visible only when DVLC is "DV" or "MW"; every other mode
            ' hides them.
            If DVLC <> "DV" And DVLC <> "MW" Then
                'Folder path settings  changes for DV explorer
                gvExplorer.Columns("VERSION").VisibleIndex = -1
                gvExplorer.Columns("OUT BY").VisibleIndex = -1
            End If
            ' Only user "UR0001" sees PATH: giving it VisibleIndex equal to the column count puts
            ' it at the end of the visible columns. For everyone else, -1 hides it.
            If strUserId = "UR0001" Then
                gvExplorer.Columns("PATH").VisibleIndex = gvExplorer.Columns.Count
            Else
                gvExplorer.Columns("PATH").VisibleIndex = -1
            End If
            ' A VisibleIndex of -1 removes the column from the view, but it stays in the column
            ' collection, so its caption and editor can still be set below.
            gvExplorer.Columns("TAG").VisibleIndex = -1
            gvExplorer.Columns("SIZE").VisibleIndex = -1
            gvExplorer.Columns("TYPE").VisibleIndex = -1
            gvExplorer.Columns("THUMBNAIL").VisibleIndex = -1
            gvExplorer.Columns("NOTES").VisibleIndex = -1
            gvExplorer.Columns("LINKTO").VisibleIndex = -1
            gvExplorer.Columns("EXTENSION").VisibleIndex = -1
            gvExplorer.Columns("CHECK OUT").VisibleIndex = -1
            gvExplorer.Columns("ID").VisibleIndex = -1

            ' SET the apt name for the GRID caption // For Future - for BOTH DVE & DV
            gvExplorer.Columns("ID").Caption = My.Resources.clsGrid_Cap_DocID
            gvExplorer.Columns("NAME").Caption = My.Resources.clsGrid_Cap_FName
            gvExplorer.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvExplorer.Columns("DISPLAY SIZE").Caption = My.Resources.clsGrid_Cap_DisplaySize
            gvExplorer.Columns("VERSION").Caption = My.Resources.clsGrid_Cap_Version
            gvExplorer.Columns("OUT BY").Caption = My.Resources.clsGrid_Cap_OutBy
            gvExplorer.Columns("ACCESSED DATE").Caption = My.Resources.clsGrid_Cap_AccessedDt
            gvExplorer.Columns("MODIFIED DATE").Caption = My.Resources.clsGrid_Cap_ModifiedDt
            gvExplorer.Columns("CREATED DATE").Caption = My.Resources.clsGrid_Cap_CreatedDt
            gvExplorer.Columns("DOCUMENTID").Caption = My.Resources.clsGrid_Cap_DocID_custom

            ' For FLAG apt name for the GRID caption due to vault change
            gvExplorer.Columns("FLAGNAME").Caption = My.Resources.clsGrid_Cap_DocStatus
            gvExplorer.Columns("OWNER").Caption = My.Resources.clsGrid_Cap_Owner
            'END: PROCEDURE gvExplorer columns
            gvExplorer.Columns("CREATED DATE").Visible = False
            gvExplorer.Columns("ACCESSED DATE").Visible = False

            gvExplorer.Columns("TOKENID").Visible = False
            gvExplorer.Columns("WFINSTANCEID").Visible = False
            gvExplorer.Columns("SERIESID").Visible = False
            gvExplorer.Columns("SERIESNAME").Visible = False

            '-------------------------------- ID address form removed ---------------------------------------------------
            gvExplorer.Columns("FOLDERHEADERID").VisibleIndex = -1
            gvExplorer.Columns("SECTIONID").VisibleIndex = -1
            gvExplorer.Columns("SECTIONNAME").Caption = My.Resources.Section
            gvExplorer.Columns("OWNERID").VisibleIndex = -1
            gvExplorer.Columns("SEID").VisibleIndex = -1
            gvExplorer.Columns("PROFID").VisibleIndex = -1
            gvExplorer.Columns("URIGHTS").VisibleIndex = -1
            gvExplorer.Columns("SECTIONNAME").VisibleIndex = -1

            gvExplorer.Columns("PATH").Caption = My.Resources.clsGrid_Cap_Path
            gvExplorer.Columns("PAGECOUNT").Caption = My.Resources.clsGrid_Cap_PageCount

            gvExplorer.Columns("PREV").VisibleIndex = -1
            gvExplorer.Columns("NEXT").VisibleIndex = -1
            ' Repeats the PATH rule from above, so PATH stays hidden for other users even after
            ' the column changes in between.
            If strUserId <> "UR0001" Then gvExplorer.Columns("PATH").VisibleIndex = -1
            gvExplorer.Columns("PAGENO").VisibleIndex = -1

            'For Thubnail settings in the RepositoryItemPictureEdit ;1/10/2010
            gdExplorer.RepositoryItems.Add(dvImage)
            gvExplorer.Columns("THUMBNAIL").ColumnEdit = dvImage
            dvImage.AllowFocused = False

            gvExplorer.Columns("OWNER").Visible = False
            gvExplorer.Columns("VERSIONNOTES").Visible = False
            gvExplorer.Columns("LOCATION").Visible = False
            gvExplorer.Columns("LOCATION").Caption = My.Resources.clsGrid_Cap_Location
            gvExplorer.Columns("OCR_FLAG").Visible = False ' OCR Textsearch - ICM CHANGES
            ' When thumbnails are shown, the column moves to the third visible position (index 2).
            ' It can be neither edited nor focused, so clicks highlight the whole focused row
            ' instead of the image cell. The toolbar button then offers to switch back to the
            ' details view.
            If gvExplorer.Columns("THUMBNAIL").Visible = True Then
                gvExplorer.Columns("THUMBNAIL").VisibleIndex = 2
                gvExplorer.Columns("THUMBNAIL").OptionsColumn.AllowEdit = False
                gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True
                gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
                gvExplorer.Columns("THUMBNAIL").OptionsColumn.AllowFocus = False
                objMain.tbtnthumbnails.LargeImageIndex = 13 'Providing thumb icon for toggle button if thumbnail is off
                objMain.tbtnthumbnails.Caption = My.Resources.Details_Text
                objMain.tbtnthumbnails.Hint = My.Resources.Details_Hint

            Else
                ' With thumbnails hidden, the button shows the other icon and text and offers to
                ' switch to thumbnail view. Images 12 and 13 are the button's two states.
                objMain.tbtnthumbnails.LargeImageIndex = 12
                objMain.tbtnthumbnails.Caption = My.Resources.Thumbnail_Text
                objMain.tbtnthumbnails.Hint = My.Resources.Thumbnail_Hint
                gvExplorer.OptionsSelection.EnableAppearanceFocusedRow = True

            End If

            ' The sharing columns are hidden in every mode except "SHAREDSPACE".
            If DVLC <> "SHAREDSPACE" Then
                gvExplorer.Columns("SHAREDSPACEID").Visible = False
                gvExplorer.Columns("SHAREDWITH").Visible = False
                gvExplorer.Columns("SHAREDBY").Visible = False
                gvExplorer.Columns("ACCESSRIGHTS").Visible = False
                gvExplorer.Columns("EXPIRYDATE").Visible = False
                gvExplorer.Columns("ACCESSRIGHTSENUM").Visible = False

            End If
        Catch ex As Exception
            ' Every error is logged, and a message box appears only when show_error is set, so a
            ' failure during setup never stops the caller.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region
End Class
