' Lists every CONTAINER row whose LINKTO matches the object ID passed to the constructor, adding a
' location column to each row. The constructor stores the ID and name, and the load handler
' queries, fills locations, binds the grid and logs any failure.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DVCommon
Public Class frmLinkFiles
	Dim strFileID As String
	Dim strFileName As String

	Sub New(ByVal strObjID As String, ByVal strObjName As String)
		strFileID = strObjID
		strFileName = strObjName
		InitializeComponent()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	Private Sub frmLinkFiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Dim dsinfo As New DataSet
			Dim strvalues() As String
			LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            lblFilename.Text = strFileName
            txtFileName.Text = strFileName

            ' Single quotes in the ID are doubled so it stays inside the SQL string literal.
            objDB.cmdDataset("SELECT FILENAME,FILEID FROM CONTAINER WHERE LINKTO ='" & Replace(strFileID, "'", "''") & "'", dsinfo, Nothing)
            Dim dccolumn As New DataColumn
            dccolumn.DataType = System.Type.GetType("System.String")
            dccolumn.ColumnName = My.Resources.Grid_Cap_Location
            dsinfo.Tables(0).Columns.Add(dccolumn)
            For i As Int16 = 0 To dsinfo.Tables(0).Rows.Count - 1
                ' Only the second piece after splitting on ">" is kept, so "x>y" gives the main
                ' node name followed by "\y".
                strvalues = GetPath(dsinfo.Tables(0).Rows(i).Item("FILEID"), "N").Split(">")
                dsinfo.Tables(0).Rows(i).Item(dccolumn.ColumnName) = openVaultMainNodeName & "\" & strvalues(1)
            Next
            gdLinkTo.DataSource = dsinfo.Tables(0)
			gvLinkTo.Columns("FILENAME").Width = 50
            gvLinkTo.Columns("FILENAME").Caption = My.Resources.frmLink_Filename
            ' A visible index of -1 hides FILEID while leaving it in the bound table.
            gvLinkTo.Columns("FILEID").VisibleIndex = -1
        Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error = True Then MsgBox(ex.ToString)
		End Try
	End Sub

End Class
