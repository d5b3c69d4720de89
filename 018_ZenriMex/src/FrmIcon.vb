' Lets the user view, add and remove the small icons kept in the ICONMASTER table, for one icon
' type fixed when the form is built ('D' when the type argument is 1, 'F' otherwise). On load,
' dsIcon is filled from the database and bound to a card-style layout view. Adding and removing
' both write to the database at once and then change dsIcon in place, so the grid stays in step
' without a reload. Added icons are also pushed into the main form's image list, the icon combo
' and IconArrayMain, and closing with OK saves nothing further.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Base
Imports DVCommon

Partial Public Class FrmIcon
    ''' <summary>
    ''' Shared by LoadIcon, the add handler and the remove handler; it must be filled by LoadIcon
    ''' before either button handler runs, since both index Tables(0) directly.
    ''' </summary>
    Dim dsIcon As DataSet
    Private intIconType As Integer
    ''' <summary>
    ''' ICONID that folder rows are switched to when their icon is deleted: 2 for type 1, else 1.
    ''' Those two IDs are exactly the ones the remove handler refuses to delete.
    ''' </summary>
    Private intCabinetFolder As Integer

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' The parameterless constructor leaves intIconType at 0, which every check treats like any
    ''' non-1 type ('F'), and leaves intCabinetFolder at 0.
    ''' </summary>
    Sub New(ByVal intType As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        intIconType = intType
        If intType = 1 Then
            intCabinetFolder = 2
        Else
            intCabinetFolder = 1
        End If
    End Sub

    Private Sub cmdIconAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconAdd.Click
        ' The dialog opens at the last image folder saved in the user settings; the new folder is
        ' written back only after a non-cancelled selection.
        Dim objOpenDialog As OpenDialog.clsOpenDialog = New OpenDialog.clsOpenDialog(Convert.ToString(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefLocationForImg, Nothing)))
        Dim alFileDir As ArrayList
        Dim alFileSize As New ArrayList
        Dim alFileName As ArrayList = New ArrayList
        Dim alParamDataType As ArrayList = New ArrayList
        Dim alParamSize As ArrayList = New ArrayList
        Try
            objOpenDialog.ShowAllFiles = False
            objOpenDialog.FilterPattern = "*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff|" & My.Resources.frmIcon_ImageFile & " (*.bmp,*.gif,*.jpg,*.jpeg,*.png,*.ico,*.tif,*.tiff)"

            objOpenDialog.Multiselect = True
            objOpenDialog.Title = My.Resources.frmIcon_DialogTitle
            objOpenDialog.Icon = Me.Icon
            alFileDir = New ArrayList
            alFileDir = objOpenDialog.showOpenDialog(strSkinName)
            Application.DoEvents()
            ' A Nothing result ends the handler before the saved image folder is updated.
            If alFileDir Is Nothing Then
                Exit Sub
            End If
            'Set the preference.
            objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DefLocationForImg, objOpenDialog.strNewDefaultLoc)

            ' Each file makes its own NEWICON call; an exception on any file jumps to the Catch,
            ' so files before it stay stored and files after it are skipped.
            For i As Integer = 0 To alFileDir.Count - 1

                arrParam = New ArrayList
                arrValue = New ArrayList
                alFileName = New ArrayList
                Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                ' The Using releases the file handle after each image is read.
                Using img As Image = Image.FromFile(CStr(alFileDir(i)))
                Dim Thumb As New Bitmap(16, 16)
                Using g As Graphics = Graphics.FromImage(Thumb)
                    ' The source is stretched to 16x16 without keeping its aspect ratio, so a
                    ' 256x128 image is squashed to the same 16x16 square as a 64x64 one.
                    g.DrawImage(img, New Rectangle(0, 0, 16, 16))

                End Using

                Thumb.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                Dim arrIcon(CInt(ms.Length) - 1) As Byte
                ' Save leaves the stream at its end, so it is rewound before its bytes are copied
                ' into an array of exactly ms.Length bytes.
                ms.Position = 0
                ms.Read(arrIcon, 0, Convert.ToInt32(ms.Length))
                ms.Close()
                arrParam.Add("ICONIMAGE")
                arrValue.Add(CObj(arrIcon))
                ' The parameter name, value, size, data type and length lists are parallel: entry
                ' n of each describes the same stored-procedure parameter.
                alParamSize.Add(1)
                alParamDataType.Add(SqlDbType.VarBinary)
                alFileSize.Add(arrIcon.Length)

                arrParam.Add("ICONTYPE")
                If intIconType = 1 Then
                    arrValue.Add("D")
                Else
                    arrValue.Add("F")
                End If

                alParamSize.Add(1)
                alParamDataType.Add(SqlDbType.VarChar)
                alFileSize.Add(1)

                arrParam.Add("ICONID")
                ' ICONID is sent empty; after the call the code reads the first entry of
                ' alFileName as the new ICONID.
                arrValue.Add("")
                alParamSize.Add(3)
                alParamDataType.Add(SqlDbType.VarChar)
                alFileSize.Add(10)

                objDB.storeProcedureNonQuery("NEWICON", arrParam, arrValue, alParamSize, alFileName, alParamDataType, alFileSize)
                Dim intNewFilesID As Integer = CInt(alFileName(0))
                'add the icons to the dataset
                Dim drIcon As DataRow
                drIcon = dsIcon.Tables(0).NewRow
                drIcon("ICONID") = intNewFilesID
                drIcon("ICON") = arrIcon
                If intIconType = 1 Then
                    drIcon("ICONTYPE") = "D"
                Else
                    drIcon("ICONTYPE") = "F"
                End If

                dsIcon.Tables(0).Rows.Add(drIcon)

                objMain.imglstmain.Images.Add(Thumb)
                ' The combo item's image index and value are both the index of the thumbnail just
                ' appended to the main image list.
                iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", objMain.imglstmain.Images.Count - 1, objMain.imglstmain.Images.Count - 1)})
                IconArrayMain.Add("AUM" & CStr(intNewFilesID))

                ' alParamSize, alParamDataType and alFileSize are created once outside the loop,
                ' so clearing them here keeps the next file's call from seeing this file's
                ' parameters.
                alFileName.Clear()
                arrParam.Clear()
                arrValue.Clear()
                alParamSize.Clear()
                alParamDataType.Clear()
                alFileSize.Clear()
                End Using
            Next
            alFileDir.Clear()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub FrmIcon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        LoadIcon()
    End Sub
    ''' <summary>
    ''' The SELECT * column order decides the layout: columns are addressed by position, column 1
    ''' gets the picture editor and columns 0 and 2 are hidden.
    ''' </summary>
    Private Sub LoadIcon()
        Try
            dsIcon = New DataSet
            If intIconType = 1 Then
                objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='" & "D" & "'", dsIcon, Nothing)
            Else
                objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='" & "F" & "'", dsIcon, Nothing)
            End If

            gdIcon.DataSource = dsIcon.Tables(0)

            layoutIcon.PopulateColumns(dsIcon.Tables(0))

            layoutIcon.OptionsSelection.MultiSelect = True

            layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)

            layoutIcon.OptionsView.ViewMode = LayoutViewMode.MultiRow

            ' ByteArray mode lets the editor show the raw image bytes stored in the table column,
            ' the same PNG bytes the add handler puts in new rows.
            RepoPict.PictureStoreMode = PictureStoreMode.ByteArray

            RepoPict.SizeMode = PictureSizeMode.Squeeze

            RepoPict.BorderStyle = BorderStyles.NoBorder


            RepoPict.ShowMenu = False


            layoutIconCard.Size = New Size(20, 20)

            layoutIcon.Columns(1).LayoutViewField.TextVisible = False

            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).AllowHotTrack = True

            layoutIcon.Columns(1).LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).MinSize = New Size(20, 20)
            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).MaxSize = New Size(20, 20)

            layoutIcon.OptionsBehavior.Editable = False

            layoutIcon.Columns(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            layoutIcon.Columns(1).OptionsFilter.AllowFilter = True

            layoutIcon.Columns(1).OptionsFilter.AllowAutoFilter = True

            layoutIcon.Columns(1).OptionsColumn.AllowFocus = True

            layoutIcon.Columns(1).ColumnEdit = RepoPict

            CType(layoutIcon.Columns(1).LayoutViewField, DevExpress.XtraLayout.LayoutControlItem).SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom

            layoutIcon.OptionsFilter.AllowFilterEditor = False

            layoutIcon.Columns(0).Visible = False
            layoutIcon.Columns(2).Visible = False

            ' Cards and the image field are all held at 20x20, and the wrap threshold equals the
            ' card width, so the view fills each row with as many whole icons as fit.
            layoutIcon.CardMinSize = New Size(20, 20)

            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only adds a frame; e.Handled is left unset, so the normal picture is still drawn.
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try

            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using bluePen As New System.Drawing.Pen(Color.Blue)
                    ' The frame sits 2 pixels outside the field on each side, so a field at (4,4)
                    ' sized 16x16 gets a rectangle at (2,2) sized 20x20.
                    e.Graphics.DrawRectangle(bluePen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdIconRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconRemove.Click
        Dim selRows As Integer()
        selRows = layoutIcon.GetSelectedRows
        ' Ascending sort plus the backward loop means each RemoveAt affects only indices already
        ' handled, keeping the rest valid. Each selected row handle is used directly as the
        ' DataTable row index.
        Array.Sort(selRows)
        Dim i As Integer
        Try
            For i = layoutIcon.GetSelectedRows.Count - 1 To 0 Step -1
                ' ICONIDs 1 and 2 are the fallback icons for folders. Selecting either stops the
                ' loop, so rows removed before it stay deleted and AcceptChanges is skipped.
                If dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID") = 2 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("Icon1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID") = 1 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("Icon1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    ' Only a scalar result of "-1" takes the plain delete branch; any other result
                    ' also repoints the matching FOLDERSTRUCTURE rows to intCabinetFolder.
                    If objDB.cmdExecuteScalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE ICONID=" & dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID"), False) = "-1" Then

                        objDB.cmdExecuteNonQuery("DELETE FROM ICONMASTER WHERE ICONID=" & dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID"), Nothing, Nothing, Nothing, Nothing)
                        dsIcon.Tables(0).Rows.RemoveAt(selRows(i))
                    Else
                        objDB.cmdExecuteNonQuery("DELETE FROM ICONMASTER WHERE ICONID=" & dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID"), Nothing, Nothing, Nothing, Nothing)
                        ' Both statements read ICONID from the DataRow, so RemoveAt must come
                        ' after them.
                        objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET ICONID=" & intCabinetFolder & " WHERE ICONID=" & dsIcon.Tables(0).Rows(selRows(i)).Item("ICONID"), Nothing, Nothing, Nothing, Nothing)
                        dsIcon.Tables(0).Rows.RemoveAt(selRows(i))

                    End If

                End If
            Next
            ' Marks the rows added by the add handler as unchanged; removed rows were already
            ' taken out by RemoveAt.
            dsIcon.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Every add and remove has already been written to the database, so OK only closes the form.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Instance field initializers run before the constructor body, so the editor exists by the
    ''' time LoadIcon configures it.
    ''' </summary>
    Private RepoPict As New RepositoryItemPictureEdit

End Class
