' Builds the scanner form's folder tree, runs a TWAIN scan loop through GdPicture, and restores
' saved scan state from disk. Filldrawer_Batch loads one level of folders from a stored procedure,
' refreshes the cached security rights in dsSecurityRight, and appends only the folders the user
' may list. scan saves each acquired page to a numbered temp file in strScanFolderName, in the
' format picked in cmbFileFormat. Between batches it asks the user whether to scan more, scan the
' reverse side, or stop. loaddata_temp reloads dsscan from an XML file and swaps the sample scan
' folders.
Imports System.Data.SqlClient
Imports System.Windows.Forms.Cursors
Imports GdPicture
Imports System.IO
Imports System.Security
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports DVCommon
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    '/***** Declare the current imageID and a response *****/

    Private Sub Filldrawer_Batch(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim nodcount As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim arrColName, arrColValue As ArrayList
        Dim dsFill As Object = New DataSet
        Dim arrpathid As New ArrayList()
        Try
            arrColName = New ArrayList
            arrColName.Add("INTID")
            arrColName.Add("FLID")
            arrColName.Add("UID")
            arrColValue = New ArrayList
            arrColValue.Add(1)
            arrColValue.Add(0)
            arrColValue.Add((strUserId))
            ' The stored procedure is called with INTID 1, FLID 0 and the current user. The rest
            ' of the method reads the folder rows from Tables(0) or "FOLDERST" and the rights rows
            ' from Tables(1).
            dsFill = objDB.storeProcedureDataset("SELECTDRFL", arrColName, arrColValue, "FOLDERST")

            'Getting Security Rights For Current User
            Dim _drRights As DataRow()
            Dim dtRights As DataTable
            Dim _intCounter As Integer

            dtRights = New DataTable
            ' The rights table is renamed so that every Merge into dsSecurityRight lands in the
            ' same "SECURITY" table.
            dsFill.Tables(1).TableName = "SECURITY"
            dtRights = dsFill.Tables("SECURITY")
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                dsSecurityRight.Merge(dtRights)
            End If
            For _intCounter = 0 To dtRights.Rows.Count - 1
                _drRights = dsSecurityRight.Tables(0).Select("SECURITYID='" & dtRights.Rows(_intCounter).Item("SECURITYID") & " ' AND USERID='" & dtRights.Rows(_intCounter).Item("USERID") & "'")
                If _drRights.Length > 0 Then
                    _drRights(0).Delete()
                End If
            Next
            ' AcceptChanges commits the deletions, so the removed rows are really gone before the
            ' new rows are merged in.
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(dtRights)
            '<end>

            trvBatLocation.BeginUnboundLoad()
            Dim i As Integer
            ' The loop reads Tables(0) and Tables("FOLDERST") with the same index i, so both must
            ' hold the same rows in the same order.
            For i = 0 To dsFill.Tables("FOLDERST").Rows.Count - 1
                ' arrpathid remembers each SEID that has passed the LIST check, so that check runs
                ' once per SEID. A SEID that fails is never added, so it is checked again for each
                ' later row that has it.
                If arrpathid.Contains(dsFill.Tables(0).Rows(i).Item("SEID")) = False Then
                    Dim _drColl As DataRow()
                    _drColl = dtRights.Select("SECURITYID='" & dsFill.Tables(0).Rows(i).Item("SEID") & "'")
                    ' Rows the user lacks LIST rights for are skipped entirely, and no node is
                    ' created for them.
                    If FileFolderRight(dsFill.Tables(0).Rows(i).Item("SEID"), dsFill.Tables(0).Rows(i).Item("OWNERID"), MainModule.RIGHT.LIST, Nothing, _drColl) = False Then
                        Continue For
                    End If
                    arrpathid.Add(dsFill.Tables(0).Rows(i).Item("SEID"))
                End If
                ' The new node is a child of parNode and shows DFNAME. Its image index is looked
                ' up as "AUM" plus ICONID in IconArrayMain. For example, ICONID 7 looks up "AUM7",
                ' and the index is -1 if that key is absent.
                nodcount = trvBatLocation.AppendNode(New Object() {dsFill.Tables("FOLDERST").Rows(i).Item("DFNAME")}, parNode.Id, -1, -1, IconArrayMain.IndexOf("AUM" & dsFill.Tables("FOLDERST").Rows(i).Item("ICONID")))
                ' Tag holds DFID, and the PATH, NOTES, SEID, OWNERID and ICONID columns carry the
                ' row's values for later use by the tree.
                nodcount.Tag = dsFill.Tables("FOLDERST").Rows(i).Item("DFID")
                nodcount.HasChildren = dsFill.Tables("FOLDERST").Rows(i).Item("HASCHILD")
                nodcount.Item("PATH") = dsFill.Tables("FOLDERST").Rows(i).Item("FOLDERID")
                nodcount.Item("NOTES") = dsFill.Tables("FOLDERST").Rows(i).Item("NOTES")
                nodcount.Item("SEID") = dsFill.Tables(0).Rows(i).Item("SEID")
                nodcount.Item("OWNERID") = dsFill.Tables(0).Rows(i).Item("OWNERID")
                nodcount.Item("ICONID") = dsFill.Tables(0).Rows(i).Item("ICONID")
            Next
            trvBatLocation.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            arrColName = Nothing
            arrColValue = Nothing
        End Try
    End Sub

    Private Sub scan()

        Try
            Dim imagefilename As String

            ' Indexes 0 and 1 open a multi-page TIFF with multi-transfer on. Index 2 uses
            ' multi-transfer TIFF without that call, and indexes 3 to 5 take one image per
            ' transfer as JPEG, BMP or PNG. The {0} in strfilename is later filled with the page
            ' number.
            If cmbFileFormat.SelectedIndex = 0 OrElse cmbFileFormat.SelectedIndex = 1 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                oGdPictureImaging.TiffOpenMultiPageForWrite(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 2 Then
                oGdPictureImaging.TwainSetMultiTransfer(True)
                strfilename = "_tmpScan{0}.tif"
            ElseIf cmbFileFormat.SelectedIndex = 3 Then
                strfilename = "_tmpScan{0}.jpg"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 4 Then
                strfilename = "_tmpScan{0}.bmp"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            ElseIf cmbFileFormat.SelectedIndex = 5 Then
                strfilename = "_tmpscan{0}.png"
                oGdPictureImaging.TwainSetMultiTransfer(False)
            End If

            '/******** Try to open the default TWAIN source ********/
            If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                oGdPictureImaging.TwainSetHideUI(True)

                Do

                    ' A return value of 0 means no image was acquired. That case shows message A35
                    ' and ends the loop.
                    m_imageid = oGdPictureImaging.TwainAcquireToGdPictureImage(Me.Handle)
                    If m_imageid <> 0 Then

                        ScanPref(m_imageid)

                        ' When the skip-blank-pages box is checked, nothing is counted or saved.
                        ' The loop then continues or stops on whatever blnresponse already holds.
                        If Not chkSkpBlnkPg.Checked Then

                            ' Reverse-side pages are counted apart from front pages, but the file
                            ' number is their sum. For example, ipagecnt 3 and iRvrsPgCnt 2 give
                            ' "_tmpScan5.tif".
                            If ireverse = 1 Then
                                iRvrsPgCnt = iRvrsPgCnt + 1
                            Else
                                ipagecnt = ipagecnt + 1
                            End If

                            imagefilename = String.Format(strfilename, ipagecnt + iRvrsPgCnt)

                            '/******** Save the loaded image ********/
                            Select Case cmbFileFormat.SelectedIndex
                                ' icompression records the TIFF compression used: 1 for CCITT4, 0
                                ' for LZW and 2 for JPEG. The JPEG, BMP and PNG cases leave it
                                ' unchanged.
                                Case 0
                                    'Color Image  
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + imagefilename, TiffCompression.TiffCompressionCCITT4)
                                    icompression = 1
                                Case 1
                                    'Grey Image
                                    oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + imagefilename, TiffCompression.TiffCompressionLZW)
                                    icompression = 0
                                Case 2
                                    'Bitonal image  
                                    If oGdPictureImaging.IsBitonal(m_imageid) = True Then
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + imagefilename, TiffCompression.TiffCompressionCCITT4)
                                        icompression = 1
                                    Else
                                        oGdPictureImaging.SaveAsTIFF(m_imageid, strScanFolderName + imagefilename, TiffCompression.TiffCompressionJPEG)
                                        icompression = 2
                                    End If

                                Case 3
                                    oGdPictureImaging.SaveAsJPEG(m_imageid, strScanFolderName + imagefilename)
                                Case 4
                                    oGdPictureImaging.SaveAsBMP(m_imageid, strScanFolderName + imagefilename)
                                Case 5
                                    oGdPictureImaging.SaveAsPNG(m_imageid, strScanFolderName + imagefilename)
                            End Select

                            ' In the TWAIN state model, a state at or below "source enabled" means
                            ' no more transfers are pending from this batch, so the user is asked
                            ' what to do next. A higher state keeps looping to fetch the next
                            ' pending page.
                            If oGdPictureImaging.TwainGetState() <= TwainStatus.TWAIN_SOURCE_ENABLED Then

                                Dim blnres As Integer

                                '/******** Delay functionality ********/
                                Dim frm As New frmdialogscan(ireverse, blndonescanning)
                                If (frm.ShowDialog() = DialogResult.OK) Then

                                    ' The flags are checked in order, so a later one overrides an
                                    ' earlier one. Done beats reverse, and reverse beats scan
                                    ' more. If OK is pressed with no flag set, blnres stays 0 and
                                    ' scanning continues.
                                    If frm.blnscanmore Then
                                        blnres = 1
                                    End If
                                    If frm.blnreverseside Then
                                        blnres = 2 'Reverse scan
                                    End If
                                    If frm.blndonescanning = True Then

                                        blnres = 3 'Done scanning
                                    End If

                                Else
                                    ' Closing or cancelling the dialog counts as done scanning.
                                    blnres = 3
                                End If
                                frm.Dispose()


                                If blnres <> 3 Then

                                    blnresponse = True
                                    ' ireverse goes to 1 when a reverse pass is asked for.
                                    ' Otherwise it cycles from 0 or 1 to 2, and from 2 to 0. For
                                    ' example, starting at 0, "more" gives 2, "more" again gives
                                    ' 0, and "reverse" then gives 1.
                                    If blnres = 2 Then 'Reverse scan
                                        ireverse = 1
                                    ElseIf ireverse <= 1 Then
                                        ireverse = 2
                                    Else
                                        ireverse = 0
                                    End If

                                    ' The source is reopened before the next batch. Brightness,
                                    ' paper size, resolution and mode are only set in code when
                                    ' the driver's own UI is hidden.
                                    If oGdPictureImaging.TwainOpenDefaultSource(Me.Handle) Then
                                        If chkScanUI.Checked = False Then
                                            setBrit_cont_thresh()
                                            setpapersize()
                                            setresolution()
                                            setscanmode()
                                        End If

                                        If chkScanUI.Checked = True Then
                                            oGdPictureImaging.TwainSetHideUI(False)
                                        Else
                                            oGdPictureImaging.TwainSetHideUI(True)
                                        End If
                                        oGdPictureImaging.TwainSetMultiTransfer(True)
                                        ' Auto feed and auto scan are turned on only when a feeder
                                        ' exists and is loaded. Otherwise a single page per
                                        ' acquire is expected.
                                        If oGdPictureImaging.TwainHasFeeder = True Then
                                            If oGdPictureImaging.TwainIsFeederLoaded = True Then
                                                oGdPictureImaging.TwainSetAutoFeed(True)
                                                oGdPictureImaging.TwainSetAutoScan(True)
                                            Else
                                                oGdPictureImaging.TwainSetAutoFeed(False)
                                                oGdPictureImaging.TwainSetAutoScan(False)
                                            End If
                                        Else
                                            oGdPictureImaging.TwainSetAutoFeed(False)
                                            oGdPictureImaging.TwainSetAutoScan(False)
                                        End If

                                    Else
                                        ' If the source cannot be reopened, the user sees message
                                        ' A35 and the loop ends.
                                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        blnresponse = False
                                    End If

                                Else
                                    blnresponse = False
                                End If

                            Else
                                blnresponse = True
                            End If

                        End If

                        ' The GdPicture image is released every time, whether or not it was saved,
                        ' so each acquire starts without holding the previous page.
                        oGdPictureImaging.ReleaseGdPictureImage(m_imageid)

                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A35"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnresponse = False
                    End If

                Loop Until blnresponse = False

            End If

        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error = True Then
                MessageBox.Show(excp.ToString())
            End If
        End Try
    End Sub

    Private Sub loaddata_temp()
        Try
            Dim path As String
            Dim intCount As Integer
            ' intCount is read from dtChanges, but nothing below uses it.
            intCount = dtChanges.Rows.Count
            path = strScanFolderName + "Scannerxml_0.xml"
            ' The serializer is built from dsscan's runtime type, so dsscan must already hold an
            ' instance before this call.
            Dim serial As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(dsscan.GetType)
            Using objStr As StreamReader = New StreamReader(path)
                ' The deserialized DataSet replaces dsscan entirely, and dscounter is then reset
                ' to 0.
                dsscan = CType(serial.Deserialize(objStr), DataSet)
                ' The reader is closed once the XML file has been read.
                objStr.Close()
            End Using
            dscounter = 0
            ' Directory.Move fails if the destination exists, so the old Scanner_sample folder and
            ' its contents are deleted first. Scanner_sample1 is then renamed to take its place.
            If Directory.Exists(strScanFolderName + "\Scanner_sample") Then
                Directory.Delete(strScanFolderName + "\Scanner_sample", True)
            End If
            Dim strscnFolderPath As String
            strscnFolderPath = strScanFolderName + "\Scanner_sample1"
            Directory.Move(strscnFolderPath, strScanFolderName + "\Scanner_sample")
        Catch excp As Exception
            WriteLog(excp.ToString)
            If show_error = True Then
                MessageBox.Show(excp.ToString())
            End If
        End Try
    End Sub

End Class
