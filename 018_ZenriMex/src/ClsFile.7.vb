' Cuts one row of the shared CONTAINER table into a destination folder by calling the CUTPASTE
' stored procedure, after checking create-version rights and whether the item is checked out. A
' row that fails either check is added, with a reason, to the shared dsNotDoneFileFolders table,
' and the function returns False. For IDs starting with "FL", a duplicate check reads
' strDupFileMsg to decide whether to skip, bypass or proceed. strFolderHeaderID, strUPDecision and
' dsNotDoneFileFolders must be set before calling.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.IO
Imports DVCommon.ModMain
Imports MelranexBL.MailModule
Imports System.Xml.XPath
Imports dvEForms.CRTL
Imports System.Drawing

Partial Public Class clsFile
    ''' <summary>
    ''' Set by the duplicate check and sent as DUPLICATE; it is only updated for "FL" IDs, so other
    ''' rows send the value left by an earlier call.
    ''' </summary>
    Private Shared blnDupFile As Boolean
    Private Shared blnNo As Boolean
    ''' <summary>
    ''' When True, an accepted duplicate returns True without calling CUTPASTE.
    ''' </summary>
    Private Shared blnBypass As Boolean

    ''' <summary>
    ''' Destination folder ID, used both for the duplicate check and as DESTID.
    ''' </summary>
    Private Shared strFolderHeaderID As String
	''' <summary>
	''' The first table gets the file name in column 0 and the reason in column 1 for each row that
	''' is not moved.
	''' </summary>
	Private Shared dsNotDoneFileFolders As DataSet
    ''' <summary>
    ''' Single character sent as USERPROFILEDECISION.
    ''' </summary>
    Private Shared strUPDecision As Char

#Region "Cut"
    ''' <summary>
    ''' Returns True after CUTPASTE runs or on the bypass path. Any exception is logged, shown only
    ''' when show_error is set, and yields False.
    ''' </summary>
    Private Shared Function InsertFileFolder(ByVal intFileIndex As Integer) As Boolean
		Try
			Dim colFields As ArrayList
			Dim colVals As ArrayList
			Dim colResFields As ArrayList, colFoldersResFields As ArrayList
			Dim colTypes As ArrayList
			Dim colSizes As ArrayList

			Dim blnFolderRight As Boolean
			Dim drFolRows As DataRow

			'Checks For The Rights Of The Folder
			blnFolderRight = FileFolderRight(CStr(dsFile.Tables("CONTAINER").Rows(intFileIndex)("FFID")), RIGHT.CREATEVERSION, Nothing)

			If blnFolderRight = False Then
				drFolRows = dsNotDoneFileFolders.Tables(0).NewRow
				drFolRows(0) = dsFile.Tables("CONTAINER").Rows(intFileIndex)("FILENAME").ToString
				drFolRows(1) = My.Resources.clsFile_Privileges
				dsNotDoneFileFolders.Tables(0).Rows.Add(drFolRows)

				Return False
			End If

			'cheks if any file of the foldre selected is being checked out, if yes then addes it in the collection
			'As File Folder That Can Not Be Moved
			If IsCheckOut(CStr(dsFile.Tables("CONTAINER").Rows(intFileIndex)("FFID"))) Then
				drFolRows = dsNotDoneFileFolders.Tables(0).NewRow
				drFolRows(0) = dsFile.Tables("CONTAINER").Rows(intFileIndex)("FILENAME").ToString
				drFolRows(1) = My.Resources.clsFile_FLNoMove
				dsNotDoneFileFolders.Tables(0).Rows.Add(drFolRows)

				Return False
			End If

			'checks if the duplicate file is found while cutting the folder
			If dsFile.Tables("CONTAINER").Rows(intFileIndex)("FFID").ToString.StartsWith("FL") Then
				If DuplicateFile(CStr(dsFile.Tables("CONTAINER").Rows(intFileIndex)("FILENAME")), strFolderHeaderID, intFileIndex, dsFile.Tables("CONTAINER").Rows(intFileIndex)) Then
					blnDupFile = True
					' "Yes" is cleared so it applies to this row only, while "Yes All" is kept for
					' later rows. Any other answer falls through to the insert with DUPLICATE
					' True.
					If strDupFileMsg = "Yes" Or strDupFileMsg = "Yes All" Then
						If strDupFileMsg = "Yes" Then strDupFileMsg = ""
						If blnBypass = True Then
							Return True
						Else
							blnNo = False
						End If
					ElseIf strDupFileMsg = "No" Or strDupFileMsg = "Cancel" Then
						strDupFileMsg = ""
						Return False
					End If
				Else
					blnDupFile = False
				End If
			End If

			'INSERT FOLDER

			colFields = New ArrayList
			colVals = New ArrayList
			colResFields = New ArrayList
			colFoldersResFields = New ArrayList
			colTypes = New ArrayList
			colSizes = New ArrayList

			colFields.Add("FFID")
			colVals.Add(dsFile.Tables("CONTAINER").Rows(intFileIndex)("FFID"))
			colResFields.Add(1)
			colTypes.Add(SqlDbType.Char)
			colSizes.Add(10)

			colFields.Add("DESTID")
			colVals.Add(strFolderHeaderID)
			colResFields.Add(1)
			colTypes.Add(SqlDbType.Char)
			colSizes.Add(10)

			colFields.Add("UID")
			colVals.Add(strUserId)
			colResFields.Add(1)
			colTypes.Add(SqlDbType.Char)
			colSizes.Add(6)

			colFields.Add("DUPLICATE")
			If blnDupFile = True Then
				colVals.Add(True)
			Else
				colVals.Add(False)
			End If
			colResFields.Add(1)
			colTypes.Add(SqlDbType.Bit)
			colSizes.Add(1)


			colFields.Add("CREATEVERSION")
			If blnCreateVersion = True Then
				colVals.Add(True)
			Else
				colVals.Add(False)
			End If
			colResFields.Add(1)
			colTypes.Add(SqlDbType.Bit)
			colSizes.Add(1)

			colFields.Add("VERSIONNOTE")
			' The version note is sent only when a version is being created. Otherwise an empty
			' string fills the parameter.
			If blnCreateVersion = True Then
				colVals.Add(strVersionNote)
			Else
				colVals.Add("")
			End If

			colResFields.Add(1)
			colTypes.Add(SqlDbType.NVarChar)
			colSizes.Add(255)

			colFields.Add("USERPROFILEDECISION")

			colVals.Add(strUPDecision)


			colResFields.Add(1)
			colTypes.Add(SqlDbType.Char)
			colSizes.Add(1)

			objDB.storeProcedureNonQuery("CUTPASTE", colFields, colVals, colResFields, colFoldersResFields, colTypes, colSizes)

			colFields.Clear()
			colVals.Clear()
			colResFields.Clear()
			colFoldersResFields.Clear()
			colTypes.Clear()
			colSizes.Clear()

			Return True

		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error = True Then
				MsgBox(ex.ToString)
			End If
			Return False
		End Try
	End Function
#End Region
End Class
