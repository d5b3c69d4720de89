' Handles the toolbar of a PDF signing form. The page buttons move the shared page counter crntpg,
' free the previous rendered page image, re-render the chosen page of InputPDF and show it in
' GdViewerSign. Other buttons switch the viewer's mouse and zoom modes, delete a selected
' annotation, or save the signed document. Saving burns the placed signature annotations into
' their pages and writes the result back over strfile. It then strips the file's digital
' signatures through RemoveSign and calls sign_document(False). Finally it stores the file either
' as a new file version through a stored procedure or through a normal check-in, then logs the
' signatures and runs the workflow's signed-document action.
Imports System.Data.SqlClient
Imports System.IO
Imports GdPicture10
Imports DVCommon


Partial Public Class frmSignDocument
	Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Jumps to page 1. Each navigation handler keeps the same order: clear any selection
    ''' rectangle, set crntpg, release the old m_imageSignature, select and render the page, display
    ''' it, refresh the page label. Releasing the image first stops one rendered bitmap from leaking
    ''' per page change.
    ''' </summary>
    Private Sub tbtnFirstpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ClearRect()
			crntpg = 1
			oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
			InputPDF.SelectPage(crntpg)
			' The page is rendered at 200 DPI, and the result becomes the new m_imageSignature
			' that the next page change releases.
			m_imageSignature = InputPDF.RenderPageToGdPictureImage(CInt((200)), True)
			GdViewerSign.DisplayPage(crntpg)
			DISPLAY_PAGENO()
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnPrevpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ClearRect()
			' crntpg is decremented here with no lower bound check. Any failure from SelectPage or
			' the render lands in the Catch and is only logged.
			crntpg = crntpg - 1
			oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
			InputPDF.SelectPage(crntpg)
			m_imageSignature = InputPDF.RenderPageToGdPictureImage(CInt((200)), True)
			GdViewerSign.DisplayPage(crntpg)
			DISPLAY_PAGENO()
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnNextpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ClearRect()
			' Only this handler forces a viewer redraw after clearing the rectangle, before the
			' page changes.
			GdViewerSign.Redraw()
			crntpg = crntpg + 1
			oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
			InputPDF.SelectPage(crntpg)
			m_imageSignature = InputPDF.RenderPageToGdPictureImage(CInt((200)), True)
			GdViewerSign.DisplayPage(crntpg)
			DISPLAY_PAGENO()
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnLastPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ClearRect()
			' totalpg is taken as the number of the final page, so crntpg becomes the last 1-based
			' page.
			crntpg = totalpg
			oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
			InputPDF.SelectPage(crntpg)
			m_imageSignature = InputPDF.RenderPageToGdPictureImage(CInt((200)), True)
			GdViewerSign.DisplayPage(crntpg)
			DISPLAY_PAGENO()
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	''' <summary>
	''' The mode and zoom handlers below only change how GdViewerSign reacts to the mouse or scales
	''' the page. They leave crntpg and the rendered image untouched.
	''' </summary>
	Private Sub tbtnzoomsel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.MouseMode = ViewerMouseMode.ViewerMouseModeAreaZoom
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnareaselection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.MouseMode = ViewerMouseMode.ViewerMouseModeRectangleSelection
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ZoomMode = ViewerZoomMode.ZoomMode100
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnfitpage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnFitwidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ZoomMode = ViewerZoomMode.ZoomModeWidthViewer
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	Private Sub tbtnfitheight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
		Try
			GdViewerSign.ZoomMode = ViewerZoomMode.ZoomModeHeightViewer
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub
	
    ''' <summary>
    ''' Removes every digital signature from strfile, one per pass, and replaces strfile with the
    ''' final result. Each pass removes index 0, saves to a new uniquely named temp PDF beside
    ''' strfile, then reopens that temp. The next removal therefore works on the already reduced
    ''' document. For example, with two signatures there are two temp files, and only the second
    ''' lacks both signatures. That second file is copied over strfile and both temps are deleted.
    ''' </summary>
    Private Sub RemoveSign()
		Try
			Dim PDFDoc As GdPicture10.GdPicturePDF
			PDFDoc = New GdPicture10.GdPicturePDF
			Dim arr As ArrayList = New ArrayList
			PDFDoc.LoadFromFile(strfile, True)
			Dim sigcount As Integer = PDFDoc.GetSignatureCount()
			Dim strtempfilename As String = ""
			' When GetSignatureCount returns 0 the loop does not run. strtempfilename stays empty,
			' and the If below leaves strfile and the viewer untouched.
			For i As Integer = 0 To sigcount - 1
				PDFDoc.RemoveSignature(0)
				Dim uniquestring As String = Guid.NewGuid.ToString
				' A new GUID per pass keeps each temp name distinct from strfile and from the
				' other temps, so no save overwrites a file that is still open.
				strtempfilename = Path.GetDirectoryName(strfile) + "\" + Path.GetFileNameWithoutExtension(strfile) + "_" + uniquestring + ".PDF"
				arr.Add(strtempfilename)
				PDFDoc.SaveToFile(strtempfilename)
				PDFDoc.CloseDocument()
				PDFDoc.LoadFromFile(strtempfilename, False)
			Next
			PDFDoc.CloseDocument()
			PDFDoc.Dispose()
			If strtempfilename <> "" Then
				' The viewer is closed before the copy so that strfile is not held open while it
				' is overwritten, and then it is reopened on the new content.
				GdViewerSign.CloseDocument()
				System.IO.File.Copy(strtempfilename, strfile, True)
				GdViewerSign.DisplayFromFile(strfile)
				For Each fils As String In arr
					File.Delete(fils)
				Next
			End If
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		End Try
	End Sub

	''' <summary>
	''' Saves the signed document. Signature annotations placed on each page are locked and burned
	''' in, and the PDF is rewritten, cleaned by RemoveSign and passed to sign_document. After that
	''' the file is stored in one of two ways: non-PDF sources get a new file version via
	''' IMPORTNEWFILEVERSION and return early, while others go through a check-in. The viewer is
	''' locked throughout, and the Finally unlocks it on every exit.
	''' </summary>
	Private Sub tbtnCheckIn_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
		Try
			WaitDialogFrm(Nothing, Nothing)
			blninvisblesign = True
			blnSignAllPages = False
			GdViewerSign.LockViewer = True
			Dim ann As GdPicture10.AnnotationManager
			ann = New GdPicture10.AnnotationManager
			ann = GdViewerSign.GetAnnotationManager()
			' Each entry in arrsignobjs names a page. That page is displayed so that the
			' annotation manager works on its annotations, which are then frozen and burned into
			' the page content.
			For Each s As sign_objects In arrsignobjs
				GdViewerSign.DisplayPage(s.pageno)
				For i As Integer = 0 To ann.GetAnnotationCount - 1 Step 1
					Dim annotation As GdPicture10.Annotations.Annotation = ann.GetAnnotationFromIdx(i)
					annotation.CanSelect = False
					annotation.CanMove = False
					annotation.CanResize = False
					annotation.CanRotate = False
				Next
				' Burning runs after the flags are cleared, so the signature images end up as page
				' content rather than as movable annotations.
				GdViewerSign.BurnAnnotationsToPage(True)
			Next
			Dim uniquestring As String = Guid.NewGuid.ToString
			Dim strtempfilename As String = Path.GetDirectoryName(strfile) + "\" + Path.GetFileNameWithoutExtension(strfile) + "_" + uniquestring + ".PDF"
			GdViewerSign.SaveDocumentToPDF(strtempfilename)
			' Both the PDF object and the viewer are closed before strfile is overwritten by the
			' temp copy. Both are then reopened on the rewritten file, so the later RemoveSign and
			' sign_document see the burned-in version.
			InputPDF.CloseDocument()
			GdViewerSign.CloseDocument()
			System.IO.File.Copy(strtempfilename, strfile, True)
			GdViewerSign.DisplayFromFile(strfile)
			InputPDF.LoadFromFile(strfile, False)
			File.Delete(strtempfilename)
			RemoveSign()
			sign_document(False)
			WaitDialogFormClose(True)
			Me.Visible = False
			' Branch for documents that were converted to PDF for signing. The signed PDF is
			' stored as a new version of the source file instead of being checked in, and the
			' handler returns at the end of this block.
			If SignDocOtherThanPDF = True Then
				Dim strSaveasFileID As String = ""
				Dim strSaveasFile As String = ""
				' With no strid the form was opened from the main grid, so the file ID and name
				' come from the focused row. Otherwise strid and strfile are used.
				If strid = "" Then 'this gets called from Viewer
					strSaveasFileID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID"))
					strSaveasFile = Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetFocusedRowCellValue("NAME").ToString) + ".pdf"
				Else  'this should get called when called from OpenOffice Documents
					strSaveasFileID = strid
					strSaveasFile = Path.GetFileNameWithoutExtension(strfile) + ".pdf"
				End If
				' The six ArrayLists are parallel. Every parameter adds one entry at the same
				' position to the name, value, direction-flag, type and size lists, so their order
				' must stay in step. intRes is passed empty.
				Dim strparaname As ArrayList
				Dim strparavalue As ArrayList
				Dim objParcoll As ArrayList
				Dim intParaSize As ArrayList
				Dim paratype As ArrayList
				Dim intRes As ArrayList

				strparaname = New ArrayList
				strparavalue = New ArrayList
				objParcoll = New ArrayList
				intRes = New ArrayList
				paratype = New ArrayList
				intParaSize = New ArrayList
				strparaname.Add("SRCFILEID")
				strparavalue.Add(strSaveasFileID)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.Char)
				intParaSize.Add(10)
				strparaname.Add("CURRENTUSER")
				strparavalue.Add(strUserId)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.Char)
				intParaSize.Add(6)
				strparaname.Add("SAVEASEXTNAME")
				strparavalue.Add(strSaveasFile)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.NVarChar)
				intParaSize.Add(255)
				strparaname.Add("SAVEASDOCUMENT")
				Dim bytesdoc() As Byte = GetBytesFromFile(strfile)
				strparavalue.Add(bytesdoc)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.VarBinary)
				intParaSize.Add(bytesdoc.Length)
				' THUMB gets its name, flag and type before its value, because the value and size
				' depend on whether a thumbnail was produced.
				strparaname.Add("THUMB")
				objParcoll.Add(1)
				paratype.Add(SqlDbType.VarBinary)
				Dim thumbsize As Double
				' intcount starts at 0, is passed to the thumbnail call, and is later sent as
				' PGCOUNT.
				Dim intcount As Integer = 0
				Dim thumbbytes() As Byte = createthumbnailDevexpress(strfile, WT, HT, intcount, 1)
				' A missing thumbnail is stored as DBNull with a declared size of 0, so the lists
				' still hold one entry per parameter.
				If thumbbytes Is Nothing = False Then
					strparavalue.Add(thumbbytes)
					If thumbbytes Is DBNull.Value = False Then
						thumbsize = thumbbytes.Length
					Else
						thumbsize = 0
					End If
				Else
					strparavalue.Add(DBNull.Value)
					thumbsize = 0
				End If
				intParaSize.Add(thumbsize)
				strparaname.Add("PGCOUNT")
				strparavalue.Add(intcount)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.Int)
				intParaSize.Add(4)
				strparaname.Add("VERNOTE")
				strparavalue.Add(My.Resources.AppVerDigiSignature)
				objParcoll.Add(1)
				paratype.Add(SqlDbType.NVarChar)
				intParaSize.Add(255)

				objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", strparaname, strparavalue, objParcoll, intRes, paratype, intParaSize)
				strparaname = Nothing
				strparavalue = Nothing
				objParcoll = Nothing
				intRes = Nothing
				paratype = Nothing
				intParaSize = Nothing
				' One signature log entry is written per row of dtlog. Every entry uses the CRID
				' from the first row of DTCERT.
				For Each dr As DataRow In dtlog.Rows
					If strid = "" Then
						AddSignatureLog(objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString, CType(dr("CERTIFY"), CertifyMethod), CStr(dr("REASON")), CStr(DTCERT.Rows(0)("CRID")))
					Else
						AddSignatureLog(strid, CType(dr("CERTIFY"), CertifyMethod), CStr(dr("REASON")), CStr(DTCERT.Rows(0)("CRID")))
					End If
				Next
                Dim objDocsvaultWorkflow As New MelranexBL.MelranexWorkflow.Workflow
                If strid = "" Then
                    objDocsvaultWorkflow.ActionWhenDocumentDigitallySigned(IO.Path.GetFileName(objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString), strUserId)
                Else
                    objDocsvaultWorkflow.ActionWhenDocumentDigitallySigned(strid, strUserId)
                End If
                objDocsvaultWorkflow.Dispose()

                ' Viewer, PDF object and rendered images are released before the local strfile is
                ' deleted, so that no handle keeps the file open.
                GdViewerSign.CloseDocument()
				InputPDF.CloseDocument()
				oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
				oGdPictureImaging.ReleaseGdPictureImage(m_clone)
				'removing files
				Try
					If IO.File.Exists(strfile) Then
						' The attributes are reset to Normal so that a read-only flag does not
						' block the delete. Delete failures are only logged and do not stop the
						' close.
						File.SetAttributes(strfile, FileAttributes.Normal)
						Application.DoEvents()
						File.Delete(strfile)
					End If
				Catch ex As Exception
					WriteLog(ex.ToString)
				End Try
				objMain.mnuRefresh_ItemClick(Nothing, Nothing)
				' When opened with strid, the refreshed grid is refocused on the row whose ID
				' matches the stored file, and blnClickOnGrid is set before the row is selected.
				If strid <> "" Then
					objMain.gvActiveView.FocusedRowHandle = _
					   objMain.gvActiveView.LocateByValue("ID", strSaveasFileID)
					blnClickOnGrid = True
					objMain.gvActiveView.SelectRow(objMain.gvActiveView.FocusedRowHandle)
				End If
				blnclose = True
                Me.Close()
                Return
            End If
			' Check-in path: builds a single DataRow with the columns CHECKIN reads, filling NAME,
			' ID, PATH, OCR and SIZE. The row comes either from the focused grid row or from
			' strid.
			Dim objCheckinCheckout As New CLSCHECKINCHECKOUT(False, "", "")
			Dim dr1 As DataRow
			Dim strPath() As String
			If strid = "" Then
				' GetPath returns a ">"-separated string, and element 0 is used as the row's PATH.
				strPath = GetPath(objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString, "N").Split(">")
				Dim dttable As DataTable = New DataTable
				Dim dtcolname(4) As DataColumn
				dtcolname(0) = New DataColumn("NAME", System.Type.GetType("System.String"))
				dtcolname(1) = New DataColumn("PATH", System.Type.GetType("System.String"))
				dtcolname(2) = New DataColumn("ID", System.Type.GetType("System.String"))
				dtcolname(3) = New DataColumn("SIZE", System.Type.GetType("System.Double"))
				dtcolname(4) = New DataColumn("OCR", System.Type.GetType("System.Double"))
				dttable.Columns.AddRange(dtcolname)
				dttable.Columns.Add("NOTES")
				dttable.Columns.Add("SECTIONID")
				dttable.Columns.Add("FLAGID")
				dttable.Columns.Add("WFID")
				dttable.Columns.Add("NOTIFYOWNER", System.Type.GetType("System.Boolean"))
				dttable.Columns.Add("NOTIFYUSER", System.Type.GetType("System.Boolean"))
				dttable.Columns.Add("NOTIFYUSERLIST", System.Type.GetType("System.String"))
				dr1 = dttable.NewRow
				dr1("NAME") = objMain.gvActiveView.GetFocusedRowCellValue("NAME").ToString
				dr1("ID") = objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString
				dr1("PATH") = strPath(0)
				dr1("OCR") = OCR.DigiSign
				dr1("SIZE") = objMain.gvActiveView.GetFocusedRowCellValue("SIZE")
			Else
				strPath = GetPath(strid, "N").Split(">")
				Dim dttable As DataTable = New DataTable
				Dim dtcolname(4) As DataColumn
				dtcolname(0) = New DataColumn("NAME", System.Type.GetType("System.String"))
				dtcolname(1) = New DataColumn("PATH", System.Type.GetType("System.String"))
				dtcolname(2) = New DataColumn("ID", System.Type.GetType("System.String"))
				dtcolname(3) = New DataColumn("SIZE", System.Type.GetType("System.Double"))
				dtcolname(4) = New DataColumn("OCR", System.Type.GetType("System.Double"))
				dttable.Columns.AddRange(dtcolname)
				dttable.Columns.Add("NOTES")
				dttable.Columns.Add("SECTIONID")
				dttable.Columns.Add("FLAGID")
				dttable.Columns.Add("WFID")
				dttable.Columns.Add("NOTIFYOWNER", System.Type.GetType("System.Boolean"))
				dttable.Columns.Add("NOTIFYUSER", System.Type.GetType("System.Boolean"))
				dttable.Columns.Add("NOTIFYUSERLIST", System.Type.GetType("System.String"))
				dr1 = dttable.NewRow
				dr1("NAME") = Path.GetFileName(strfile)
				dr1("ID") = strid
				dr1("PATH") = strPath(0)
				dr1("OCR") = OCR.DigiSign
				' The file size is read from CONTAINER by file ID. Single quotes in strid are
				' doubled so that the value stays inside the SQL string literal.
				dr1("SIZE") = CDbl(objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID='" & strid.Replace("'", "''") & "'", False))
			End If
			' A dtlog row with CERTIFY greater than -1 marks a certification. In that case the
			' version note is the certification text, otherwise it is the signature text.
			If dtlog.Select("CERTIFY >-1").Count > 0 Then
				strVersionNote = My.Resources.AppVerDigiCertification
			Else
				strVersionNote = My.Resources.AppVerDigiSignature
			End If
			' blnCreateVersion stays True only for the check-in below and is reset to False
			' afterwards.
			blnCreateVersion = True
			GdViewerSign.CloseDocument()
			InputPDF.CloseDocument()
			oGdPictureImaging.ReleaseGdPictureImage(m_imageSignature)
			oGdPictureImaging.ReleaseGdPictureImage(m_clone)
			objCheckinCheckout.SETCHECKINPARAMETER(True, True, False, True)
			' Signature logs and the workflow action only run when CHECKIN reports success. On
			' failure the form still closes.
			If objCheckinCheckout.CHECKIN(dr1, True, -1, False, CLSCHECKINCHECKOUT.VersionSaveAs.KeepOriginal) = True Then
				For Each dr As DataRow In dtlog.Rows
					If strid = "" Then
						AddSignatureLog(objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString, CType(dr("CERTIFY"), CertifyMethod), CStr(dr("REASON")), CStr(DTCERT.Rows(0)("CRID")))
					Else
						AddSignatureLog(strid, CType(dr("CERTIFY"), CertifyMethod), CStr(dr("REASON")), CStr(DTCERT.Rows(0)("CRID")))
					End If
				Next
				Dim objDocsvaultWorkflow As New MelranexBL.MelranexWorkflow.Workflow
				If strid = "" Then
                    objDocsvaultWorkflow.ActionWhenDocumentDigitallySigned(IO.Path.GetFileName(objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString), strUserId)
                Else
					objDocsvaultWorkflow.ActionWhenDocumentDigitallySigned(strid, strUserId)
                End If
                objDocsvaultWorkflow.Dispose()
                ' How the main window refreshes depends on the focused tree node tag. For "CO" or
                ' "MWCO" it does a full refresh, for tags starting with "WF" it does nothing, and
                ' otherwise it rebuilds the tab page.
                If objMain.trvExplorer.FocusedNode.Tag = "CO" Or objMain.trvExplorer.FocusedNode.Tag = "MWCO" Then
                    objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                ElseIf objMain.trvExplorer.FocusedNode.Tag.ToString.StartsWith("WF") Then
                Else
                    Dim intfocus As Integer
                    ' The focused row handle is saved before FillTabPage and restored afterwards,
                    ' so the same row stays selected after the grid reloads.
                    intfocus = objMain.gvActiveView.FocusedRowHandle
                    EditHashTable(System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(strPath(0))), True)
                    objMain.FillTabPage()
                    objMain.gvActiveView.FocusedRowHandle = intfocus
                    objMain.gvActiveView.SelectRow(intfocus)
                    ShowProfile(System.IO.Path.GetFileName(strPath(0)))
                    objMain.ShowDocumentViewer("")
                    If Not objMain.PnlBottom Is Nothing AndAlso objMain.PnlBottom.Visible Then
                        ' Cached GENERAL and VERSION tables are removed before TabInformation
                        ' runs, so that stale copies from before the check-in are not present.
                        If objMain.dsInfo.Tables.Contains("GENERAL") Then
                            objMain.dsInfo.Tables.Remove("GENERAL")
                        End If
                        If objMain.dsInfo.Tables.Contains("VERSION") Then
                            objMain.dsInfo.Tables.Remove("VERSION")
                        End If
                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")

                    End If
                End If
            End If
            blnCreateVersion = False
            objCheckinCheckout = Nothing
            blnclose = True
            ann.Dispose()
            Me.Close()
            Return
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            ' On any failure the wait dialog is closed here, because the normal path closes it
            ' only after sign_document.
            WaitDialogFormClose(True)
        Finally
            GdViewerSign.LockViewer = False
        End Try
    End Sub

    Private Sub tbtnDelSign_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDelSign.ItemClick
        Try
            ' An index of -1 is treated as no annotation selected, and nothing is deleted.
            Dim val As Integer = GdViewerSign.GetSelectedAnnotationIdx()
            If val <> -1 Then
                GdViewerSign.DeleteAnnotation(val)

            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the checkout of the document referenced by the focused grid row's DOCIDS cell. The
    ''' undo only runs if the document exists and is checked out by the current user or the user
    ''' holds the UNDOCHECKOUT right.
    ''' </summary>
    Private Sub undoWorkflowDoc()
        Try
            Dim docid As String
            ' When DOCIDS holds a comma-separated list, only its first 10 characters are used as
            ' the document ID, which assumes a fixed ID width of 10. Otherwise the whole cell
            ' value is used.
            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString.Contains(",") Then
                docid = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString.Substring(0, 10)
            Else
                docid = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("DOCIDS")).ToString
            End If
            If IsFileFolderExist(docid) = True Then
                If IsCheckoutByMe(docid) = True OrElse FileFolderRight(Nothing, Nothing, MainModule.RIGHT.UNDOCHECKOUT, docid, Nothing) Then
                    Dim S As New CLSCHECKINCHECKOUT(False, "", "")
                    Dim dr As DataRow
                    Dim dt As DataTable = New DataTable
                    dt.Columns.Add("ID")
                    dt.Columns.Add("PATH")
                    dt.Columns.Add("NAME")
                    dt.Columns.Add("SEID")
                    dt.Columns.Add("OWNERID")
                    dr = dt.NewRow
                    Dim strPath() As String
                    ' GetPath's ">"-separated result supplies PATH from element 0 and NAME from
                    ' element 1. SEID and OWNERID are left empty.
                    strPath = GetPath(docid, "N").Split(">")
                    dr("ID") = docid
                    dr("PATH") = strPath(0)
                    dr("NAME") = strPath(1)
                    dr("SEID") = Nothing
                    dr("OWNERID") = Nothing
                    ' The main view is refreshed and the cursor reset only when UNDOCHECKOUT
                    ' reports success.
                    If S.UNDOCHECKOUT(dr, False) Then
                        objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                        DefaultCursorSB()
                    End If
                    S = Nothing
                    dt.Dispose()
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
