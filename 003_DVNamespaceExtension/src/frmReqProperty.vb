' Collects profile properties and a section choice for one file path, then saves them as XML in
' the folder item's directory. On load, the profile panel is reset and loaded for the folder, and
' the section lookup is filled from the SECTION table using the folder's ID path. OK validates the
' panel, passes it the file path, the chosen section and the description, and writes the panel's
' dataset to Profiledata.xml. Panel events save properties when focus leaves and keep the group
' caption on the current profile name.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

Public Class frmReqProperty
    Private fpath As String

    Private FdItem As FolderItem
    ''' <summary>
    ''' Stores the folder item and file path for later use by Load, GetSection_Batch and OK.
    ''' </summary>
    Public Sub New(ByVal FdItem As FolderItem, ByVal fpath As String)
        InitializeComponent()
        Me.FdItem = FdItem
        Me.fpath = fpath
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' When the required-field check fails, nothing is written and the dialog stays open.
            If ProfPropRightPanel.checkrequiredField(True) Then
                Dim ds As System.Data.DataSet = New DataSet
                ' The extension test ignores case, so "scan.pdf" and "SCAN.PDF" both take the PDF
                ' OCR profile. Any other path takes Normal.
                If fpath.ToUpper(Cl_En).EndsWith("PDF") Then
                    ProfPropRightPanel.setFiledetailsprofiledata(fpath, "", "", lkpBatSection.EditValue, txtDesc.Text, "", ProfileProperty.ProfileProperty.OCRProf.PDF, "")
                Else
                    ProfPropRightPanel.setFiledetailsprofiledata(fpath, "", "", lkpBatSection.EditValue, txtDesc.Text, "", ProfileProperty.ProfileProperty.OCRProf.Normal, "")
                End If
                ds = ProfPropRightPanel.dsFl_Prof
                ' The file goes to basePath + FileFolderPath + "\Profiledata.xml" and replaces any
                ' file already there.
                ds.WriteXml(CabinetItem.basePath + FdItem.FileFolderPath + "\Profiledata.xml")
                Application.DoEvents()
                ' OK is set only after the write succeeds, so an exception leaves the dialog open.
                DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmReqProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Prepares the profile panel for this folder and the current user before the section
            ' lookup is filled.
            ProfPropRightPanel.clear_lkpProfile(UserID, connectionString)
            ProfPropRightPanel.GetLookupData(FdItem.FileFolderID, False, False)
            ProfPropRightPanel.AllowEdit = True
            ProfPropRightPanel.Show_lkpProfile = True
            ProfPropRightPanel.createDSFl_prof()

            lkpBatSection.Properties.DataSource = Nothing
            lkpBatSection.Properties.Columns.Clear()
            lkpBatSection.Properties.ReadOnly = False
            ' Clears any earlier selection so a folder without sections leaves an empty value for
            ' OK.
            lkpBatSection.EditValue = ""
            GetSection_Batch(FdItem.IDPath)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Binds lkpBatSection to the sections of the folder named by the ID path and preselects a
    ''' blank entry. When no section is found, the lookup is disabled.
    ''' </summary>
    Private Sub GetSection_Batch(ByVal sectionid As String)
        Try
            lkpBatSection.Properties.Columns.Clear()
            Dim ds As DataSet
            Dim dr As DataRow
            If sectionid.Contains("\") Then
                Dim strfoldid As String
                ' The folder ID is the first 10 characters of the last path segment. For example,
                ' "0123456789abc" gives "0123456789". A shorter segment throws and is caught
                ' below.
                strfoldid = IO.Path.GetFileName(sectionid).ToString().Substring(0, 10)
                ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & strfoldid.Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                ' If no type-0 sections exist, the parent segment is tried with SECTYPE = 1.
                If ds.Tables(0).Rows.Count = 0 Then
                    strfoldid = IO.Path.GetFileName(IO.Path.GetDirectoryName(sectionid)).ToString().Substring(0, 10)
                    ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & strfoldid.Replace("'", "''") & "' AND SECTYPE = 1 ORDER BY S.ORDERID")
                End If
            Else
                ' Without a backslash, the whole string is used as the folder ID.
                ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID FROM  SECTION S WHERE S.FOLDERID='" & (sectionid).Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                lkpBatSection.Enabled = False
                lkpBatSection.Properties.DataSource = Nothing
                Exit Sub
            End If
            lkpBatSection.Enabled = True
            dr = ds.Tables(0).NewRow
            dr(0) = ""
            dr(1) = ""
            ds.Tables(0).Rows.InsertAt(dr, 0)
            lkpBatSection.Properties.DataSource = ds.Tables(0)
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))

            lkpBatSection.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
            lkpBatSection.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
            lkpBatSection.Properties.Columns(0).Caption = My.Resources.Cap_SectionName
            lkpBatSection.Properties.Columns(1).Caption = My.Resources.Cap_SectionID
            ' The ID column is hidden but remains the value member, so EditValue is the section ID
            ' that OK passes on.
            lkpBatSection.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
            lkpBatSection.Properties.DropDownRows = 5

            lkpBatSection.EditValue = ds.Tables(0).Rows(0).Item(1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the panel's properties when its profile field loses focus, but only while editing is
    ''' allowed.
    ''' </summary>
    Private Sub ProfPropRightPanel_lostFocus_Profile() Handles ProfPropRightPanel.lostFocus_Profile
        Try
            If ProfPropRightPanel.AllowEdit Then
                ProfPropRightPanel.save_Property()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub ProfPropRightPanel_ProfileChanged(ByVal value As Object) Handles ProfPropRightPanel.ProfileChanged
        Try
            If ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                ' Doubling "&" makes a profile name such as "A&B" display literally instead of as
                ' a mnemonic underline.
                grpProfile.Text = My.Resources.Document_Profile & " " & Replace(ProfPropRightPanel.dtProp.Rows(0).Item("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
